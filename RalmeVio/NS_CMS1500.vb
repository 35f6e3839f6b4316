' Declares XML-serializable data holders for parts of a claim document: one class that gathers two
' repeatable lists of child records, one flat record of home-health details, and three classes
' holding numbered slots of condition, treatment and value codes. Each class is a plain set of
' private fields exposed through get/set properties with no logic, so
' System.Xml.Serialization.XmlSerializer fills the fields when reading and reads them back when
' writing. Every scalar value is a string, including dates, counts and amounts. Field initializers
' supply defaults such as "00000000" and "0", so an instance made by New or by the serializer
' starts with those values, and an element missing from the input leaves the default in place.
' Fields without an initializer stay Nothing and are left out of serialized output until something
' assigns them.
Imports System.Xml
Imports System.Xml.Serialization
#Region "Others"
''' <summary>
''' Holds two independent lists of child records and nothing else. AnonymousType:=true marks it as
''' the unnamed nested type of its parent element, so no schema type name is tied to it.
''' DebuggerStepThrough makes the debugger step over these accessors, and DesignerCategory("code")
''' opens the file in the code view instead of a designer.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBEOBCLAIM
    
    ''' <summary>
    ''' No initializer creates this array, so it can be Nothing on a new instance and after reading
    ''' input that has no matching elements; check for Nothing before iterating.
    ''' </summary>
    Private uBEOBCASCLAIMField() As DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCASCLAIM
    
    ''' <summary>
    ''' Same rules as the list above: it can be Nothing, and it is filled only by assignment or by
    ''' the serializer.
    ''' </summary>
    Private uBEOBCOBCLAIMField() As DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCOBCLAIM
    
    ''' <summary>
    ''' XmlElementAttribute on an array without XmlArrayAttribute writes each item as a repeated
    ''' sibling element directly under the parent, with no wrapper. For example, three records give
    ''' three consecutive UBEOBCASCLAIM elements, and a Nothing array writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBEOBCASCLAIM")>  _
    Public Property UBEOBCASCLAIM() As DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCASCLAIM()
        Get
            ' Returns the stored array reference itself. Arrays are reference types, so a caller
            ' that changes an element changes this object's data.
            Return Me.uBEOBCASCLAIMField
        End Get
        Set
            ' Stores the caller's array as given, without copying it. Assigning Nothing clears the
            ' list, so nothing is written for it.
            Me.uBEOBCASCLAIMField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The two lists are serialized as separate runs of elements, each under its own element name.
    ''' Swapping the properties' order can change which run comes first in the output.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("UBEOBCOBCLAIM")>  _
    Public Property UBEOBCOBCLAIM() As DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCOBCLAIM()
        Get
            ' Like the other getter, this hands out the live array and not a snapshot.
            Return Me.uBEOBCOBCLAIMField
        End Get
        Set
            ' Accepts any array, including an empty one. An empty array writes no elements, just
            ' as Nothing does.
            Me.uBEOBCOBCLAIMField = value
        End Set
    End Property
End Class

''' <summary>
''' Flat home-health record in which each property becomes a child element named after the property.
''' Date-style fields start as the eight-character "00000000" and count fields start as "0", while
''' codes, indicators and patterns start as Nothing. Nothing in the class checks format or length,
''' so any string a caller assigns is written out exactly as given.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBHOMEHEALTH
    
    ''' <summary>
    ''' Has no initializer, so the element is omitted until set. The property name is the element
    ''' name, so keep its spelling as it stands or the element will no longer match existing XML.
    ''' </summary>
    Private dELIVERYCALENDERPATTERNField As String
    
    ''' <summary>
    ''' Starts as Nothing and is written only after a caller assigns it.
    ''' </summary>
    Private dELIVERYPATTERNTIMECODEField As String
    
    ''' <summary>
    ''' Unlike the DTE fields that follow, this one has no "00000000" default. An unset value is
    ''' therefore left out of the output instead of being written as zeros.
    ''' </summary>
    Private dTEHHONSETEXACERBATIONPRINDXField As String
    
    ''' <summary>
    ''' Starts as eight zeros. Because the value is not Nothing, the element is always written, even
    ''' when no real date was ever assigned.
    ''' </summary>
    Private dTEHOMEHEALTHCERTFORMField As String = "00000000"
    
    ''' <summary>
    ''' Same eight-zero default. This field and the one above are independent, and no code checks
    ''' their relationship.
    ''' </summary>
    Private dTEHOMEHEALTHCERTTOField As String = "00000000"
    
    ''' <summary>
    ''' Defaults to "00000000", so a reader of the XML sees zeros rather than a missing element when
    ''' the value is unknown.
    ''' </summary>
    Private dTELASTCONTACTEDPHYSField As String = "00000000"
    
    ''' <summary>
    ''' Same eight-zero default as the other DTE fields above.
    ''' </summary>
    Private dTEPHYSLASTSAWPATIENTField As String = "00000000"
    
    ''' <summary>
    ''' Indicator that sits with the five numbered activity code slots below. It defaults to Nothing
    ''' and is omitted until set.
    ''' </summary>
    Private hHACTIVITIESPERMITTEDCERTCONDINDField As String
    
    ''' <summary>
    ''' First of five separate code slots. The slots are independent fields, so which ones get
    ''' filled, and in what order, is up to the caller.
    ''' </summary>
    Private hHACTIVITIESPERMITTEDCODE1Field As String
    
    Private hHACTIVITIESPERMITTEDCODE2Field As String
    
    Private hHACTIVITIESPERMITTEDCODE3Field As String
    
    Private hHACTIVITIESPERMITTEDCODE4Field As String
    
    ''' <summary>
    ''' The last activity slot. There is no sixth, so a caller with more codes has no place for them
    ''' in this class.
    ''' </summary>
    Private hHACTIVITIESPERMITTEDCODE5Field As String
    
    ''' <summary>
    ''' No default, so the element is omitted until assigned.
    ''' </summary>
    Private hHCERTIFICATIONTYPECODEField As String
    
    ''' <summary>
    ''' First of four diagnosis date slots, each starting as "00000000" and each always written.
    ''' </summary>
    Private hHDIAGNOSISDATE1Field As String = "00000000"
    
    Private hHDIAGNOSISDATE2Field As String = "00000000"
    
    Private hHDIAGNOSISDATE3Field As String = "00000000"
    
    ''' <summary>
    ''' With all four date slots defaulting to zeros, an unused slot looks the same in the output as
    ''' an explicit zero date.
    ''' </summary>
    Private hHDIAGNOSISDATE4Field As String = "00000000"
    
    ''' <summary>
    ''' Code field with no default, omitted until set.
    ''' </summary>
    Private hHDISCIPLINETYPECODEField As String
    
    ''' <summary>
    ''' Indicator grouped with the five functional limitation code slots below.
    ''' </summary>
    Private hHFUNCTIONALLIMITATIONCERTCONDINDField As String
    
    ''' <summary>
    ''' The misspelling in this field and its property carries into the element name. Renaming the
    ''' property changes the XML it reads and writes.
    ''' </summary>
    Private hHFUNCTIONALLIMITAIONCODE1Field As String
    
    Private hHFUNCTIONALLIMITAIONCODE2Field As String
    
    Private hHFUNCTIONALLIMITAIONCODE3Field As String
    
    Private hHFUNCTIONALLIMITAIONCODE4Field As String
    
    ''' <summary>
    ''' Fifth and last functional limitation slot. Like the others, it starts as Nothing.
    ''' </summary>
    Private hHFUNCTIONALLIMITAIONCODE5Field As String
    
    ''' <summary>
    ''' Qualifier paired with the value field below. Both start as Nothing, and no code makes them
    ''' be set together.
    ''' </summary>
    Private hHMEDICALCODEQUALField As String
    
    ''' <summary>
    ''' Value half of the pair above. It is written whenever it is non-Nothing, whether or not the
    ''' qualifier is set.
    ''' </summary>
    Private hHMEDICALCODEVALUEField As String
    
    ''' <summary>
    ''' Indicator grouped with the five mental status code slots below.
    ''' </summary>
    Private hHMENTALSTATUSCERTCONDINDField As String
    
    ''' <summary>
    ''' First of five independent mental status code slots, each omitted until set.
    ''' </summary>
    Private hHMENTALSTATUSCODE1Field As String
    
    Private hHMENTALSTATUSCODE2Field As String
    
    Private hHMENTALSTATUSCODE3Field As String
    
    Private hHMENTALSTATUSCODE4Field As String
    
    Private hHMENTALSTATUSCODE5Field As String
    
    ''' <summary>
    ''' Eight-zero default, so the element is always present in the output.
    ''' </summary>
    Private hHSERVICEFROMDATEField As String = "00000000"
    
    ''' <summary>
    ''' Indicator with no default, so it is omitted until set.
    ''' </summary>
    Private hHSKILLEDNURSINGFACILITYINDField As String
    
    Private hHMEDICARECOVERAGEINDField As String
    
    ''' <summary>
    ''' Indicator with no default, so it is omitted until set.
    ''' </summary>
    Private hOMEHEALTHPROGNOSISINDField As String
    
    ''' <summary>
    ''' Start of a from/to pair. Both halves default to "00000000", and the class does not check
    ''' that from comes before to.
    ''' </summary>
    Private lASTADMISSIONPERIODFROMField As String = "00000000"
    
    ''' <summary>
    ''' End of the pair above, always written because of its default.
    ''' </summary>
    Private lASTADMISSIONPERIODTOField As String = "00000000"
    
    ''' <summary>
    ''' Count held as text. It starts as "0" so the element is present even for a record that never
    ''' sets it.
    ''' </summary>
    Private nUMBEROFVISITSField As String = "0"
    
    ''' <summary>
    ''' Code with no default, so it is omitted until set.
    ''' </summary>
    Private pATIENTLOCATIONCODEField As String
    
    ''' <summary>
    ''' Eight-zero default, always written.
    ''' </summary>
    Private pHYSICIANORDERDATEField As String = "00000000"
    
    ''' <summary>
    ''' Eight-zero default, always written.
    ''' </summary>
    Private sURGERYDATEField As String = "00000000"
    
    ''' <summary>
    ''' Unit type that goes with the unit count below. It starts as Nothing, so the count can be
    ''' written without a unit type.
    ''' </summary>
    Private vISITDURATIONUNITTYPEField As String
    
    ''' <summary>
    ''' Count of units as text, defaulting to "0".
    ''' </summary>
    Private vISITDURATIONUNITSField As String = "0"
    
    ''' <summary>
    ''' Period that goes with the frequency count below. It has no default.
    ''' </summary>
    Private vISITFREQUENCYPERIODField As String
    
    ''' <summary>
    ''' Frequency count as text, defaulting to "0".
    ''' </summary>
    Private vISITFREQUENCYCOUNTField As String = "0"
    
    ''' <summary>
    ''' Despite holding an eight-zero default like the date fields, its name reads as a visit field.
    ''' The code treats it as just another string.
    ''' </summary>
    Private vISITSPRIORTORECERTDATEField As String = "00000000"
    
    ''' <summary>
    ''' No default and no DataType attribute, so it is written as an ordinary string element only
    ''' after being set.
    ''' </summary>
    Private vISITSPROJECTEDCURPERIODField As String
    
    ''' <summary>
    ''' No XmlElementAttribute here, so the serializer uses the property name as the element name.
    ''' </summary>
    Public Property DELIVERYCALENDERPATTERN() As String
        Get
            Return Me.dELIVERYCALENDERPATTERNField
        End Get
        Set
            ' Stores the value unchanged, with no trimming, padding or validation. An empty string
            ' is written as an empty element, while Nothing leaves the element out.
            Me.dELIVERYCALENDERPATTERNField = value
        End Set
    End Property
    
    Public Property DELIVERYPATTERNTIMECODE() As String
        Get
            Return Me.dELIVERYPATTERNTIMECODEField
        End Get
        Set
            Me.dELIVERYPATTERNTIMECODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Getter and setter pass the string straight through. Whether it is Nothing alone decides if
    ''' the element appears.
    ''' </summary>
    Public Property DTEHHONSETEXACERBATIONPRINDX() As String
        Get
            Return Me.dTEHHONSETEXACERBATIONPRINDXField
        End Get
        Set
            Me.dTEHHONSETEXACERBATIONPRINDXField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Setting Nothing here removes the "00000000" default, and the element then drops out of the
    ''' output.
    ''' </summary>
    Public Property DTEHOMEHEALTHCERTFORM() As String
        Get
            Return Me.dTEHOMEHEALTHCERTFORMField
        End Get
        Set
            Me.dTEHOMEHEALTHCERTFORMField = value
        End Set
    End Property
    
    Public Property DTEHOMEHEALTHCERTTO() As String
        Get
            Return Me.dTEHOMEHEALTHCERTTOField
        End Get
        Set
            Me.dTEHOMEHEALTHCERTTOField = value
        End Set
    End Property
    
    Public Property DTELASTCONTACTEDPHYS() As String
        Get
            Return Me.dTELASTCONTACTEDPHYSField
        End Get
        Set
            Me.dTELASTCONTACTEDPHYSField = value
        End Set
    End Property
    
    Public Property DTEPHYSLASTSAWPATIENT() As String
        Get
            Return Me.dTEPHYSLASTSAWPATIENTField
        End Get
        Set
            Me.dTEPHYSLASTSAWPATIENTField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Indicator property for the activity group. Its value is not tied to the code slots below in
    ''' any way.
    ''' </summary>
    Public Property HHACTIVITIESPERMITTEDCERTCONDIND() As String
        Get
            Return Me.hHACTIVITIESPERMITTEDCERTCONDINDField
        End Get
        Set
            Me.hHACTIVITIESPERMITTEDCERTCONDINDField = value
        End Set
    End Property
    
    Public Property HHACTIVITIESPERMITTEDCODE1() As String
        Get
            Return Me.hHACTIVITIESPERMITTEDCODE1Field
        End Get
        Set
            Me.hHACTIVITIESPERMITTEDCODE1Field = value
        End Set
    End Property
    
    Public Property HHACTIVITIESPERMITTEDCODE2() As String
        Get
            Return Me.hHACTIVITIESPERMITTEDCODE2Field
        End Get
        Set
            Me.hHACTIVITIESPERMITTEDCODE2Field = value
        End Set
    End Property
    
    Public Property HHACTIVITIESPERMITTEDCODE3() As String
        Get
            Return Me.hHACTIVITIESPERMITTEDCODE3Field
        End Get
        Set
            Me.hHACTIVITIESPERMITTEDCODE3Field = value
        End Set
    End Property
    
    Public Property HHACTIVITIESPERMITTEDCODE4() As String
        Get
            Return Me.hHACTIVITIESPERMITTEDCODE4Field
        End Get
        Set
            Me.hHACTIVITIESPERMITTEDCODE4Field = value
        End Set
    End Property
    
    Public Property HHACTIVITIESPERMITTEDCODE5() As String
        Get
            Return Me.hHACTIVITIESPERMITTEDCODE5Field
        End Get
        Set
            Me.hHACTIVITIESPERMITTEDCODE5Field = value
        End Set
    End Property
    
    Public Property HHCERTIFICATIONTYPECODE() As String
        Get
            Return Me.hHCERTIFICATIONTYPECODEField
        End Get
        Set
            Me.hHCERTIFICATIONTYPECODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Assigning a real date string replaces the zero default. The class does not check that the
    ''' value is eight characters long.
    ''' </summary>
    Public Property HHDIAGNOSISDATE1() As String
        Get
            Return Me.hHDIAGNOSISDATE1Field
        End Get
        Set
            Me.hHDIAGNOSISDATE1Field = value
        End Set
    End Property
    
    Public Property HHDIAGNOSISDATE2() As String
        Get
            Return Me.hHDIAGNOSISDATE2Field
        End Get
        Set
            Me.hHDIAGNOSISDATE2Field = value
        End Set
    End Property
    
    Public Property HHDIAGNOSISDATE3() As String
        Get
            Return Me.hHDIAGNOSISDATE3Field
        End Get
        Set
            Me.hHDIAGNOSISDATE3Field = value
        End Set
    End Property
    
    Public Property HHDIAGNOSISDATE4() As String
        Get
            Return Me.hHDIAGNOSISDATE4Field
        End Get
        Set
            Me.hHDIAGNOSISDATE4Field = value
        End Set
    End Property
    
    Public Property HHDISCIPLINETYPECODE() As String
        Get
            Return Me.hHDISCIPLINETYPECODEField
        End Get
        Set
            Me.hHDISCIPLINETYPECODEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The indicator's element name keeps the correct spelling, while its five code slots below
    ''' keep the misspelled one. Both must stay as they are to match the XML.
    ''' </summary>
    Public Property HHFUNCTIONALLIMITATIONCERTCONDIND() As String
        Get
            Return Me.hHFUNCTIONALLIMITATIONCERTCONDINDField
        End Get
        Set
            Me.hHFUNCTIONALLIMITATIONCERTCONDINDField = value
        End Set
    End Property
    
    Public Property HHFUNCTIONALLIMITAIONCODE1() As String
        Get
            Return Me.hHFUNCTIONALLIMITAIONCODE1Field
        End Get
        Set
            Me.hHFUNCTIONALLIMITAIONCODE1Field = value
        End Set
    End Property
    
    Public Property HHFUNCTIONALLIMITAIONCODE2() As String
        Get
            Return Me.hHFUNCTIONALLIMITAIONCODE2Field
        End Get
        Set
            Me.hHFUNCTIONALLIMITAIONCODE2Field = value
        End Set
    End Property
    
    Public Property HHFUNCTIONALLIMITAIONCODE3() As String
        Get
            Return Me.hHFUNCTIONALLIMITAIONCODE3Field
        End Get
        Set
            Me.hHFUNCTIONALLIMITAIONCODE3Field = value
        End Set
    End Property
    
    Public Property HHFUNCTIONALLIMITAIONCODE4() As String
        Get
            Return Me.hHFUNCTIONALLIMITAIONCODE4Field
        End Get
        Set
            Me.hHFUNCTIONALLIMITAIONCODE4Field = value
        End Set
    End Property
    
    Public Property HHFUNCTIONALLIMITAIONCODE5() As String
        Get
            Return Me.hHFUNCTIONALLIMITAIONCODE5Field
        End Get
        Set
            Me.hHFUNCTIONALLIMITAIONCODE5Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through property. Keep it and the value property below in step, since nothing else
    ''' does.
    ''' </summary>
    Public Property HHMEDICALCODEQUAL() As String
        Get
            Return Me.hHMEDICALCODEQUALField
        End Get
        Set
            Me.hHMEDICALCODEQUALField = value
        End Set
    End Property
    
    Public Property HHMEDICALCODEVALUE() As String
        Get
            Return Me.hHMEDICALCODEVALUEField
        End Get
        Set
            Me.hHMEDICALCODEVALUEField = value
        End Set
    End Property
    
    Public Property HHMENTALSTATUSCERTCONDIND() As String
        Get
            Return Me.hHMENTALSTATUSCERTCONDINDField
        End Get
        Set
            Me.hHMENTALSTATUSCERTCONDINDField = value
        End Set
    End Property
    
    Public Property HHMENTALSTATUSCODE1() As String
        Get
            Return Me.hHMENTALSTATUSCODE1Field
        End Get
        Set
            Me.hHMENTALSTATUSCODE1Field = value
        End Set
    End Property
    
    Public Property HHMENTALSTATUSCODE2() As String
        Get
            Return Me.hHMENTALSTATUSCODE2Field
        End Get
        Set
            Me.hHMENTALSTATUSCODE2Field = value
        End Set
    End Property
    
    Public Property HHMENTALSTATUSCODE3() As String
        Get
            Return Me.hHMENTALSTATUSCODE3Field
        End Get
        Set
            Me.hHMENTALSTATUSCODE3Field = value
        End Set
    End Property
    
    Public Property HHMENTALSTATUSCODE4() As String
        Get
            Return Me.hHMENTALSTATUSCODE4Field
        End Get
        Set
            Me.hHMENTALSTATUSCODE4Field = value
        End Set
    End Property
    
    Public Property HHMENTALSTATUSCODE5() As String
        Get
            Return Me.hHMENTALSTATUSCODE5Field
        End Get
        Set
            Me.hHMENTALSTATUSCODE5Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Defaults to "00000000" through its field.
    ''' </summary>
    Public Property HHSERVICEFROMDATE() As String
        Get
            Return Me.hHSERVICEFROMDATEField
        End Get
        Set
            Me.hHSERVICEFROMDATEField = value
        End Set
    End Property
    
    Public Property HHSKILLEDNURSINGFACILITYIND() As String
        Get
            Return Me.hHSKILLEDNURSINGFACILITYINDField
        End Get
        Set
            Me.hHSKILLEDNURSINGFACILITYINDField = value
        End Set
    End Property
    
    Public Property HHMEDICARECOVERAGEIND() As String
        Get
            Return Me.hHMEDICARECOVERAGEINDField
        End Get
        Set
            Me.hHMEDICARECOVERAGEINDField = value
        End Set
    End Property
    
    Public Property HOMEHEALTHPROGNOSISIND() As String
        Get
            Return Me.hOMEHEALTHPROGNOSISINDField
        End Get
        Set
            Me.hOMEHEALTHPROGNOSISINDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' This property and the one below read and write the two halves of the from/to pair
    ''' independently.
    ''' </summary>
    Public Property LASTADMISSIONPERIODFROM() As String
        Get
            Return Me.lASTADMISSIONPERIODFROMField
        End Get
        Set
            Me.lASTADMISSIONPERIODFROMField = value
        End Set
    End Property
    
    Public Property LASTADMISSIONPERIODTO() As String
        Get
            Return Me.lASTADMISSIONPERIODTOField
        End Get
        Set
            Me.lASTADMISSIONPERIODTOField = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataType nonNegativeInteger declares the element's schema type as xsd:nonNegativeInteger
    ''' while the value stays a String, so no numeric conversion happens. For example, "12" is read
    ''' and written as "12".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property NUMBEROFVISITS() As String
        Get
            Return Me.nUMBEROFVISITSField
        End Get
        Set
            ' Stores whatever text it is given. Callers must assign non-negative integer text,
            ' because nothing here enforces the schema type.
            Me.nUMBEROFVISITSField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Plain string element with no default.
    ''' </summary>
    Public Property PATIENTLOCATIONCODE() As String
        Get
            Return Me.pATIENTLOCATIONCODEField
        End Get
        Set
            Me.pATIENTLOCATIONCODEField = value
        End Set
    End Property
    
    Public Property PHYSICIANORDERDATE() As String
        Get
            Return Me.pHYSICIANORDERDATEField
        End Get
        Set
            Me.pHYSICIANORDERDATEField = value
        End Set
    End Property
    
    Public Property SURGERYDATE() As String
        Get
            Return Me.sURGERYDATEField
        End Get
        Set
            Me.sURGERYDATEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through property for the unit type paired with VISITDURATIONUNITS.
    ''' </summary>
    Public Property VISITDURATIONUNITTYPE() As String
        Get
            Return Me.vISITDURATIONUNITTYPEField
        End Get
        Set
            Me.vISITDURATIONUNITTYPEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same nonNegativeInteger mapping onto a String as NUMBEROFVISITS. The default "0" satisfies
    ''' the type.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property VISITDURATIONUNITS() As String
        Get
            Return Me.vISITDURATIONUNITSField
        End Get
        Set
            Me.vISITDURATIONUNITSField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through property for the period paired with VISITFREQUENCYCOUNT.
    ''' </summary>
    Public Property VISITFREQUENCYPERIOD() As String
        Get
            Return Me.vISITFREQUENCYPERIODField
        End Get
        Set
            Me.vISITFREQUENCYPERIODField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Third count that uses the nonNegativeInteger mapping. It stays text throughout.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property VISITFREQUENCYCOUNT() As String
        Get
            Return Me.vISITFREQUENCYCOUNTField
        End Get
        Set
            Me.vISITFREQUENCYCOUNTField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Defaults to "00000000" through its field. There is no DataType attribute, so it is a plain
    ''' string element.
    ''' </summary>
    Public Property VISITSPRIORTORECERTDATE() As String
        Get
            Return Me.vISITSPRIORTORECERTDATEField
        End Get
        Set
            Me.vISITSPRIORTORECERTDATEField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The last home-health property. It has no default and no attribute.
    ''' </summary>
    Public Property VISITSPROJECTEDCURPERIOD() As String
        Get
            Return Me.vISITSPROJECTEDCURPERIODField
        End Get
        Set
            Me.vISITSPROJECTEDCURPERIODField = value
        End Set
    End Property
End Class

''' <summary>
''' Sequence number plus twelve condition code slots. Every field defaults to "0", so a fresh
''' instance serializes all thirteen elements, each holding "0".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBCLAIMCODESCONDITION
    
    ''' <summary>
    ''' Sequence value held as text. It is the only field in this class whose property carries the
    ''' nonNegativeInteger mapping.
    ''' </summary>
    Private cONDITIONSEQField As String = "0"
    
    ''' <summary>
    ''' Code slots default to "0" instead of Nothing, so an unused slot is always written and cannot
    ''' be told apart from one deliberately set to "0".
    ''' </summary>
    Private cONDITIONCODE1Field As String = "0"
    
    Private cONDITIONCODE2Field As String = "0"
    
    Private cONDITIONCODE3Field As String = "0"
    
    Private cONDITIONCODE4Field As String = "0"
    
    Private cONDITIONCODE5Field As String = "0"
    
    Private cONDITIONCODE6Field As String = "0"
    
    Private cONDITIONCODE7Field As String = "0"
    
    Private cONDITIONCODE8Field As String = "0"
    
    Private cONDITIONCODE9Field As String = "0"
    
    ''' <summary>
    ''' Slots ten to twelve follow the same pattern. Twelve is the fixed maximum, so there is
    ''' nowhere to put further codes.
    ''' </summary>
    Private cONDITIONCODE10Field As String = "0"
    
    Private cONDITIONCODE11Field As String = "0"
    
    Private cONDITIONCODE12Field As String = "0"
    
    ''' <summary>
    ''' Mapped to xsd:nonNegativeInteger while kept as a String, so the sequence is never parsed
    ''' here.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property CONDITIONSEQ() As String
        Get
            Return Me.cONDITIONSEQField
        End Get
        Set
            ' Callers must supply non-negative integer text, because the setter does not check it.
            Me.cONDITIONSEQField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Plain string element without a DataType attribute, even though its default "0" looks
    ''' numeric.
    ''' </summary>
    Public Property CONDITIONCODE1() As String
        Get
            Return Me.cONDITIONCODE1Field
        End Get
        Set
            Me.cONDITIONCODE1Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE2() As String
        Get
            Return Me.cONDITIONCODE2Field
        End Get
        Set
            Me.cONDITIONCODE2Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE3() As String
        Get
            Return Me.cONDITIONCODE3Field
        End Get
        Set
            Me.cONDITIONCODE3Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE4() As String
        Get
            Return Me.cONDITIONCODE4Field
        End Get
        Set
            Me.cONDITIONCODE4Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE5() As String
        Get
            Return Me.cONDITIONCODE5Field
        End Get
        Set
            Me.cONDITIONCODE5Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE6() As String
        Get
            Return Me.cONDITIONCODE6Field
        End Get
        Set
            Me.cONDITIONCODE6Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE7() As String
        Get
            Return Me.cONDITIONCODE7Field
        End Get
        Set
            Me.cONDITIONCODE7Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE8() As String
        Get
            Return Me.cONDITIONCODE8Field
        End Get
        Set
            Me.cONDITIONCODE8Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE9() As String
        Get
            Return Me.cONDITIONCODE9Field
        End Get
        Set
            Me.cONDITIONCODE9Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE10() As String
        Get
            Return Me.cONDITIONCODE10Field
        End Get
        Set
            Me.cONDITIONCODE10Field = value
        End Set
    End Property
    
    Public Property CONDITIONCODE11() As String
        Get
            Return Me.cONDITIONCODE11Field
        End Get
        Set
            Me.cONDITIONCODE11Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Last condition slot. It is a pass-through like the others.
    ''' </summary>
    Public Property CONDITIONCODE12() As String
        Get
            Return Me.cONDITIONCODE12Field
        End Get
        Set
            Me.cONDITIONCODE12Field = value
        End Set
    End Property
End Class

''' <summary>
''' Same layout as the condition class: a sequence number plus twelve treatment code slots, all
''' defaulting to "0". A fresh instance therefore writes thirteen elements.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBCLAIMCODESTREATMENT
    
    ''' <summary>
    ''' Sequence value as text, the only field here whose property maps to nonNegativeInteger.
    ''' </summary>
    Private tREATMENTSEQField As String = "0"
    
    ''' <summary>
    ''' First treatment slot. Its "0" default means it is always written.
    ''' </summary>
    Private tREATMENTCODE1Field As String = "0"
    
    Private tREATMENTCODE2Field As String = "0"
    
    Private tREATMENTCODE3Field As String = "0"
    
    Private tREATMENTCODE4Field As String = "0"
    
    Private tREATMENTCODE5Field As String = "0"
    
    Private tREATMENTCODE6Field As String = "0"
    
    Private tREATMENTCODE7Field As String = "0"
    
    Private tREATMENTCODE8Field As String = "0"
    
    Private tREATMENTCODE9Field As String = "0"
    
    Private tREATMENTCODE10Field As String = "0"
    
    Private tREATMENTCODE11Field As String = "0"
    
    Private tREATMENTCODE12Field As String = "0"
    
    ''' <summary>
    ''' Mapped to xsd:nonNegativeInteger but stored and returned as a String, without conversion.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property TREATMENTSEQ() As String
        Get
            Return Me.tREATMENTSEQField
        End Get
        Set
            Me.tREATMENTSEQField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through property for slot one. Assigning Nothing removes the element from the output.
    ''' </summary>
    Public Property TREATMENTCODE1() As String
        Get
            Return Me.tREATMENTCODE1Field
        End Get
        Set
            Me.tREATMENTCODE1Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE2() As String
        Get
            Return Me.tREATMENTCODE2Field
        End Get
        Set
            Me.tREATMENTCODE2Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE3() As String
        Get
            Return Me.tREATMENTCODE3Field
        End Get
        Set
            Me.tREATMENTCODE3Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE4() As String
        Get
            Return Me.tREATMENTCODE4Field
        End Get
        Set
            Me.tREATMENTCODE4Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE5() As String
        Get
            Return Me.tREATMENTCODE5Field
        End Get
        Set
            Me.tREATMENTCODE5Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE6() As String
        Get
            Return Me.tREATMENTCODE6Field
        End Get
        Set
            Me.tREATMENTCODE6Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE7() As String
        Get
            Return Me.tREATMENTCODE7Field
        End Get
        Set
            Me.tREATMENTCODE7Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE8() As String
        Get
            Return Me.tREATMENTCODE8Field
        End Get
        Set
            Me.tREATMENTCODE8Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE9() As String
        Get
            Return Me.tREATMENTCODE9Field
        End Get
        Set
            Me.tREATMENTCODE9Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE10() As String
        Get
            Return Me.tREATMENTCODE10Field
        End Get
        Set
            Me.tREATMENTCODE10Field = value
        End Set
    End Property
    
    Public Property TREATMENTCODE11() As String
        Get
            Return Me.tREATMENTCODE11Field
        End Get
        Set
            Me.tREATMENTCODE11Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Last treatment slot. Twelve slots is a fixed limit of this class.
    ''' </summary>
    Public Property TREATMENTCODE12() As String
        Get
            Return Me.tREATMENTCODE12Field
        End Get
        Set
            Me.tREATMENTCODE12Field = value
        End Set
    End Property
End Class

''' <summary>
''' Sequence number plus twelve code/amount pairs, twenty-five fields in all. Each defaults to "0",
''' so a fresh instance writes twenty-five elements, alternating code and amount after the sequence.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBCLAIMCODESVALUE
    
    ''' <summary>
    ''' Sequence value as text. Its property is the only one in this class mapped to
    ''' nonNegativeInteger.
    ''' </summary>
    Private vALUESEQField As String = "0"
    
    ''' <summary>
    ''' Code half of the first pair. Nothing ties it to its amount beyond their adjacent positions.
    ''' </summary>
    Private vALUECODE1Field As String = "0"
    
    ''' <summary>
    ''' Amount kept as a string literal "0". The class never parses amounts, so any text assigned is
    ''' written as it is.
    ''' </summary>
    Private vALUECODEAMOUNT1Field As String = "0"
    
    Private vALUECODE2Field As String = "0"
    
    Private vALUECODEAMOUNT2Field As String = "0"
    
    Private vALUECODE3Field As String = "0"
    
    ''' <summary>
    ''' Assigns a Decimal to a String field through implicit conversion, which needs Option Strict
    ''' Off. Decimal zero converts to "0", so slots three to twelve start with the same text as the
    ''' literal "0" in slots one and two.
    ''' </summary>
    Private vALUECODEAMOUNT3Field As String = CType(0,Decimal)
    
    Private vALUECODE4Field As String = "0"
    
    Private vALUECODEAMOUNT4Field As String = CType(0,Decimal)
    
    Private vALUECODE5Field As String = "0"
    
    Private vALUECODEAMOUNT5Field As String = CType(0,Decimal)
    
    Private vALUECODE6Field As String = "0"
    
    Private vALUECODEAMOUNT6Field As String = CType(0,Decimal)
    
    Private vALUECODE7Field As String = "0"
    
    Private vALUECODEAMOUNT7Field As String = CType(0,Decimal)
    
    Private vALUECODE8Field As String = "0"
    
    Private vALUECODEAMOUNT8Field As String = CType(0,Decimal)
    
    Private vALUECODE9Field As String = "0"
    
    Private vALUECODEAMOUNT9Field As String = CType(0,Decimal)
    
    Private vALUECODE10Field As String = "0"
    
    Private vALUECODEAMOUNT10Field As String = CType(0,Decimal)
    
    Private vALUECODE11Field As String = "0"
    
    Private vALUECODEAMOUNT11Field As String = CType(0,Decimal)
    
    Private vALUECODE12Field As String = "0"
    
    ''' <summary>
    ''' Last amount default, produced by the same Decimal-to-String conversion.
    ''' </summary>
    Private vALUECODEAMOUNT12Field As String = CType(0,Decimal)
    
    ''' <summary>
    ''' Maps the sequence to xsd:nonNegativeInteger while keeping it a String.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property VALUESEQ() As String
        Get
            Return Me.vALUESEQField
        End Get
        Set
            Me.vALUESEQField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through for the first code. Clearing it does not clear its amount.
    ''' </summary>
    Public Property VALUECODE1() As String
        Get
            Return Me.vALUECODE1Field
        End Get
        Set
            Me.vALUECODE1Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Amounts are not reformatted. For example, "150.00" is written as "150.00" and "150" as
    ''' "150", because the text is never parsed.
    ''' </summary>
    Public Property VALUECODEAMOUNT1() As String
        Get
            Return Me.vALUECODEAMOUNT1Field
        End Get
        Set
            Me.vALUECODEAMOUNT1Field = value
        End Set
    End Property
    
    Public Property VALUECODE2() As String
        Get
            Return Me.vALUECODE2Field
        End Get
        Set
            Me.vALUECODE2Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT2() As String
        Get
            Return Me.vALUECODEAMOUNT2Field
        End Get
        Set
            Me.vALUECODEAMOUNT2Field = value
        End Set
    End Property
    
    Public Property VALUECODE3() As String
        Get
            Return Me.vALUECODE3Field
        End Get
        Set
            Me.vALUECODE3Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Returns the "0" string that came from the Decimal conversion until a caller assigns
    ''' something else.
    ''' </summary>
    Public Property VALUECODEAMOUNT3() As String
        Get
            Return Me.vALUECODEAMOUNT3Field
        End Get
        Set
            ' Whatever is assigned replaces the converted default outright. No rounding or
            ' formatting is applied.
            Me.vALUECODEAMOUNT3Field = value
        End Set
    End Property
    
    Public Property VALUECODE4() As String
        Get
            Return Me.vALUECODE4Field
        End Get
        Set
            Me.vALUECODE4Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT4() As String
        Get
            Return Me.vALUECODEAMOUNT4Field
        End Get
        Set
            Me.vALUECODEAMOUNT4Field = value
        End Set
    End Property
    
    Public Property VALUECODE5() As String
        Get
            Return Me.vALUECODE5Field
        End Get
        Set
            Me.vALUECODE5Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT5() As String
        Get
            Return Me.vALUECODEAMOUNT5Field
        End Get
        Set
            Me.vALUECODEAMOUNT5Field = value
        End Set
    End Property
    
    Public Property VALUECODE6() As String
        Get
            Return Me.vALUECODE6Field
        End Get
        Set
            Me.vALUECODE6Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT6() As String
        Get
            Return Me.vALUECODEAMOUNT6Field
        End Get
        Set
            Me.vALUECODEAMOUNT6Field = value
        End Set
    End Property
    
    Public Property VALUECODE7() As String
        Get
            Return Me.vALUECODE7Field
        End Get
        Set
            Me.vALUECODE7Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT7() As String
        Get
            Return Me.vALUECODEAMOUNT7Field
        End Get
        Set
            Me.vALUECODEAMOUNT7Field = value
        End Set
    End Property
    
    Public Property VALUECODE8() As String
        Get
            Return Me.vALUECODE8Field
        End Get
        Set
            Me.vALUECODE8Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT8() As String
        Get
            Return Me.vALUECODEAMOUNT8Field
        End Get
        Set
            Me.vALUECODEAMOUNT8Field = value
        End Set
    End Property
    
    Public Property VALUECODE9() As String
        Get
            Return Me.vALUECODE9Field
        End Get
        Set
            Me.vALUECODE9Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT9() As String
        Get
            Return Me.vALUECODEAMOUNT9Field
        End Get
        Set
            Me.vALUECODEAMOUNT9Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Pass-through for code ten, with the same rules as the other code slots.
    ''' </summary>
    Public Property VALUECODE10() As String
        Get
            Return Me.vALUECODE10Field
        End Get
        Set
            Me.vALUECODE10Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT10() As String
        Get
            Return Me.vALUECODEAMOUNT10Field
        End Get
        Set
            Me.vALUECODEAMOUNT10Field = value
        End Set
    End Property
    
    Public Property VALUECODE11() As String
        Get
            Return Me.vALUECODE11Field
        End Get
        Set
            Me.vALUECODE11Field = value
        End Set
    End Property
    
    Public Property VALUECODEAMOUNT11() As String
        Get
            Return Me.vALUECODEAMOUNT11Field
        End Get
        Set
            Me.vALUECODEAMOUNT11Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Code half of the last pair. Twelve pairs is the fixed capacity of this class.
    ''' </summary>
    Public Property VALUECODE12() As String
        Get
            Return Me.vALUECODE12Field
        End Get
        Set
            Me.vALUECODE12Field = value
        End Set
    End Property
    
    ''' <summary>
    ''' Amount half of the last pair, still holding "0" unless it is set.
    ''' </summary>
    Public Property VALUECODEAMOUNT12() As String
        Get
            Return Me.vALUECODEAMOUNT12Field
        End Get
        Set
            ' Stores the caller's text as given. Callers that need a fixed decimal format must
            ' apply it before assigning.
            Me.vALUECODEAMOUNT12Field = value
        End Set
    End Property
End Class
#End Region
