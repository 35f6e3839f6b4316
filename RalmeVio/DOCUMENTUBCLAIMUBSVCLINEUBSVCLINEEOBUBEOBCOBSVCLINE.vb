' Holds one service line's payment detail as text properties that XmlSerializer reads and writes,
' with each public property mapped to a child element of the same name. Every value, money and
' dates included, is kept as a String, so the serializer writes it exactly as stored and never
' formats or checks it. The constructor gives counters, amounts, modifiers and the paid date
' zero-valued defaults, and all other fields stay Nothing until a caller sets them. The members
' share no logic: each property only reads or writes its own backing field.
Option Strict On
Option Explicit On


''' <summary>
''' These attributes let the type be serialized and make the debugger step over its accessors. They
''' also mark it as an anonymous XML type, so the element that holds it describes it and it has no
''' named schema type of its own.
''' </summary>
<System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)> Public Class DOCUMENTUBCLAIMUBSVCLINEUBSVCLINEEOBUBEOBCOBSVCLINE
    Inherits Object

    ''' <summary>
    ''' Each backing field below is the only storage for its matching public property, and no other
    ''' member reads or changes it.
    ''' </summary>
    Private sEQUENCENUMBERField As String

    ''' <summary>
    ''' Fields the constructor leaves unset, like this one, start as Nothing, and XmlSerializer
    ''' leaves out a Nothing string element rather than writing it empty.
    ''' </summary>
    Private cONTRACTTYPECODEField As String

    Private cONTRACTAMOUNTField As String

    Private cONTRACTPERCENTAGEField As String

    Private cONTRACTCODEField As String

    Private tERMSDISCOUNTPERCENTField As String

    Private cONTRACTVERSIONIDENTIFIERField As String

    Private tAXAMOUNTField As String

    Private aPPROVEDAMOUNTField As String

    Private pOSTAGECLAIMEDField As String

    Private oTHERPAYERPRIMARYIDENTIFIERField As String

    Private pAIDAMOUNTField As String

    Private pRODUCTIDQUALIFIERField As String

    Private pRODUCTIDField As String

    Private pROCEDUREMODIFIER1Field As String

    Private pROCEDUREMODIFIER2Field As String

    Private pROCEDUREMODIFIER3Field As String

    Private pROCEDUREMODIFIER4Field As String

    Private pROCEDURECODEDESCRIPTIONField As String

    Private rEVENUECODEField As String

    Private pAIDSERVICEUNITCOUNTField As String

    Private bUNDLEDLINENUMBERField As String

    Private dATECLAIMPAIDField As String

    ''' <summary>
    ''' These defaults mean a new line serializes with zero placeholders instead of dropping these
    ''' elements.
    ''' </summary>
    Public Sub New()
        MyBase.New

        sEQUENCENUMBERField = "0"
        ' CType(0, Decimal) gives 0D, and CStr turns that into the text "0", so every amount
        ' starts as "0", the same text as the integer-style defaults.
        cONTRACTAMOUNTField = CStr(CType(0, Decimal))
        tAXAMOUNTField = CStr(CType(0, Decimal))
        aPPROVEDAMOUNTField = CStr(CType(0, Decimal))
        pAIDAMOUNTField = CStr(CType(0, Decimal))
        ' Each of the four modifiers starts as the two-character text "00" rather than a single
        ' digit.
        pROCEDUREMODIFIER1Field = "00"
        pROCEDUREMODIFIER2Field = "00"
        pROCEDUREMODIFIER3Field = "00"
        pROCEDUREMODIFIER4Field = "00"
        pAIDSERVICEUNITCOUNTField = "0"
        bUNDLEDLINENUMBERField = "0"
        ' The paid date starts as eight zero characters, and the setter later stores whatever text
        ' it gets, with no length or format check.
        dATECLAIMPAIDField = "00000000"
    End Sub

    ''' <summary>
    ''' The nonNegativeInteger data type marks the string as that XML schema integer type for the
    ''' serializer, while the property itself still keeps the value as raw text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
     Public Property SEQUENCENUMBER() As String
        Get
            Return Me.sEQUENCENUMBERField
        End Get
        Set(ByVal value As String)
            Me.sEQUENCENUMBERField = value
        End Set
    End Property

     Public Property CONTRACTTYPECODE() As String
        Get
            Return Me.cONTRACTTYPECODEField
        End Get
        Set(ByVal value As String)
            Me.cONTRACTTYPECODEField = value
        End Set
    End Property

     ''' <summary>
     ''' Because amounts are text, a value like "12.50" is written exactly as given, so any rounding
     ''' or culture formatting must happen before the setter is called.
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

     Public Property TAXAMOUNT() As String
        Get
            Return Me.tAXAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.tAXAMOUNTField = value
        End Set
    End Property

     Public Property APPROVEDAMOUNT() As String
        Get
            Return Me.aPPROVEDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.aPPROVEDAMOUNTField = value
        End Set
    End Property

     Public Property POSTAGECLAIMED() As String
        Get
            Return Me.pOSTAGECLAIMEDField
        End Get
        Set(ByVal value As String)
            Me.pOSTAGECLAIMEDField = value
        End Set
    End Property

     Public Property OTHERPAYERPRIMARYIDENTIFIER() As String
        Get
            Return Me.oTHERPAYERPRIMARYIDENTIFIERField
        End Get
        Set(ByVal value As String)
            Me.oTHERPAYERPRIMARYIDENTIFIERField = value
        End Set
    End Property

     Public Property PAIDAMOUNT() As String
        Get
            Return Me.pAIDAMOUNTField
        End Get
        Set(ByVal value As String)
            Me.pAIDAMOUNTField = value
        End Set
    End Property

     Public Property PRODUCTIDQUALIFIER() As String
        Get
            Return Me.pRODUCTIDQUALIFIERField
        End Get
        Set(ByVal value As String)
            Me.pRODUCTIDQUALIFIERField = value
        End Set
    End Property

     Public Property PRODUCTID() As String
        Get
            Return Me.pRODUCTIDField
        End Get
        Set(ByVal value As String)
            Me.pRODUCTIDField = value
        End Set
    End Property

     Public Property PROCEDUREMODIFIER1() As String
        Get
            Return Me.pROCEDUREMODIFIER1Field
        End Get
        Set(ByVal value As String)
            Me.pROCEDUREMODIFIER1Field = value
        End Set
    End Property

     Public Property PROCEDUREMODIFIER2() As String
        Get
            Return Me.pROCEDUREMODIFIER2Field
        End Get
        Set(ByVal value As String)
            Me.pROCEDUREMODIFIER2Field = value
        End Set
    End Property

     Public Property PROCEDUREMODIFIER3() As String
        Get
            Return Me.pROCEDUREMODIFIER3Field
        End Get
        Set(ByVal value As String)
            Me.pROCEDUREMODIFIER3Field = value
        End Set
    End Property

     Public Property PROCEDUREMODIFIER4() As String
        Get
            Return Me.pROCEDUREMODIFIER4Field
        End Get
        Set(ByVal value As String)
            Me.pROCEDUREMODIFIER4Field = value
        End Set
    End Property

     Public Property PROCEDURECODEDESCRIPTION() As String
        Get
            Return Me.pROCEDURECODEDESCRIPTIONField
        End Get
        Set(ByVal value As String)
            Me.pROCEDURECODEDESCRIPTIONField = value
        End Set
    End Property

     Public Property REVENUECODE() As String
        Get
            Return Me.rEVENUECODEField
        End Get
        Set(ByVal value As String)
            Me.rEVENUECODEField = value
        End Set
    End Property

    ''' <summary>
    ''' Like SEQUENCENUMBER, this is schema-typed as nonNegativeInteger and starts as "0".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
     Public Property PAIDSERVICEUNITCOUNT() As String
        Get
            Return Me.pAIDSERVICEUNITCOUNTField
        End Get
        Set(ByVal value As String)
            Me.pAIDSERVICEUNITCOUNTField = value
        End Set
    End Property

    ''' <summary>
    ''' This starts as "0" and is typed as nonNegativeInteger like the unit count above it.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>
     Public Property BUNDLEDLINENUMBER() As String
        Get
            Return Me.bUNDLEDLINENUMBERField
        End Get
        Set(ByVal value As String)
            Me.bUNDLEDLINENUMBERField = value
        End Set
    End Property

     ''' <summary>
     ''' Setting Nothing here replaces the "00000000" default and removes the element from the
     ''' serialized output.
     ''' </summary>
     Public Property DATECLAIMPAID() As String
        Get
            Return Me.dATECLAIMPAIDField
        End Get
        Set(ByVal value As String)
            Me.dATECLAIMPAIDField = value
        End Set
    End Property
End Class
