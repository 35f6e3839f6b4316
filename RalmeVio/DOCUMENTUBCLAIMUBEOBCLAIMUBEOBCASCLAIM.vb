''' <summary>
''' Holds one claim-level adjustment group as an XML-serializable record. It carries a sequence
''' number, a payer responsibility code and a group code, plus six numbered slots that each pair a
''' reason code with an amount and a quantity. The constructor seeds every text member except the
''' payer responsibility code with "0". Each property reads or writes its backing field with no
''' parsing or checks. XmlSerializer builds the object through the parameterless constructor and
''' then assigns only the elements it finds, so any slot missing from the input keeps its "0".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Class DOCUMENTUBCLAIMUBEOBCLAIMUBEOBCASCLAIM

    Private sEQUENCENUMBERField As String

    ''' <summary>
    ''' The constructor leaves this as Nothing. XmlSerializer omits a null string element, so this
    ''' value is absent from written XML until it is set.
    ''' </summary>
    Private pAYERRESPONSIBILITYCODEField As String

    ''' <summary>
    ''' The constructor does not assign this field, so a new instance carries the default value of
    ''' adjustmentcodetype until a caller or the serializer sets it.
    ''' </summary>
    Private cLAIMADJUSTMENTGROUPCODEField As adjustmentcodetype

    ''' <summary>
    ''' The six reason/amount/quantity triples are separate fields that share one index: slot 3 is
    ''' REASONCODE3, AMOUNT3 and QUANTITY3. Nothing in this class ties the slots together or
    ''' requires lower slots to be filled first.
    ''' </summary>
    Private aDJUSTMENTREASONCODE1Field As String

    Private aDJUSTMENTAMOUNT1Field As String

    Private aDJUSTMENTQUANTITY1Field As String

    Private aDJUSTMENTREASONCODE2Field As String

    Private aDJUSTMENTAMOUNT2Field As String

    Private aDJUSTMENTQUANTITY2Field As String

    Private aDJUSTMENTREASONCODE3Field As String

    Private aDJUSTMENTAMOUNT3Field As String

    Private aDJUSTMENTQUANTITY3Field As String

    Private aDJUSTMENTREASONCODE4Field As String

    Private aDJUSTMENTAMOUNT4Field As String

    Private aDJUSTMENTQUANTITY4Field As String

    Private aDJUSTMENTREASONCODE5Field As String

    Private aDJUSTMENTAMOUNT5Field As String

    Private aDJUSTMENTQUANTITY5Field As String

    Private aDJUSTMENTREASONCODE6Field As String

    Private aDJUSTMENTAMOUNT6Field As String

    Private aDJUSTMENTQUANTITY6Field As String

    ''' <summary>
    ''' This runs before deserialization assigns any element, so these values are the fallbacks for
    ''' elements missing from the input. For example, XML with only slot 1 filled leaves all three
    ''' members of slots 2 to 6 reading "0", and writing the object back emits those zeros as
    ''' explicit elements.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.sEQUENCENUMBERField = "0"
        Me.aDJUSTMENTREASONCODE1Field = "0"
        Me.aDJUSTMENTAMOUNT1Field = "0"
        Me.aDJUSTMENTQUANTITY1Field = "0"
        Me.aDJUSTMENTREASONCODE2Field = "0"
        Me.aDJUSTMENTAMOUNT2Field = "0"
        Me.aDJUSTMENTQUANTITY2Field = "0"
        Me.aDJUSTMENTREASONCODE3Field = "0"
        ' CType(0D, String) turns the Decimal zero into the text "0", the same value the literal
        ' gives slots 1 and 2, so all six amount slots start alike.
        Me.aDJUSTMENTAMOUNT3Field = CType(0D, String)
        Me.aDJUSTMENTQUANTITY3Field = "0"
        Me.aDJUSTMENTREASONCODE4Field = "0"
        Me.aDJUSTMENTAMOUNT4Field = CType(0D, String)
        Me.aDJUSTMENTQUANTITY4Field = "0"
        Me.aDJUSTMENTREASONCODE5Field = "0"
        Me.aDJUSTMENTAMOUNT5Field = CType(0D, String)
        Me.aDJUSTMENTQUANTITY5Field = "0"
        Me.aDJUSTMENTREASONCODE6Field = "0"
        Me.aDJUSTMENTAMOUNT6Field = CType(0D, String)
        Me.aDJUSTMENTQUANTITY6Field = "0"
    End Sub

    ''' <summary>
    ''' The nonNegativeInteger data type describes the element in the schema, while the backing
    ''' field stays a String. The setter stores any text it is given, including a negative value
    ''' such as "-1".
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property SEQUENCENUMBER() As String
        Get
            Return Me.sEQUENCENUMBERField
        End Get
        Set(ByVal value As String)
            Me.sEQUENCENUMBERField = value
        End Set
    End Property

    Public Property PAYERRESPONSIBILITYCODE() As String
        Get
            Return Me.pAYERRESPONSIBILITYCODEField
        End Get
        Set(ByVal value As String)
            Me.pAYERRESPONSIBILITYCODEField = value
        End Set
    End Property

    ''' <summary>
    ''' No ElementName is given, so the property name becomes the XML element name. Renaming any
    ''' property in this class changes the XML it reads and writes.
    ''' </summary>
    Public Property CLAIMADJUSTMENTGROUPCODE() As adjustmentcodetype
        Get
            Return Me.cLAIMADJUSTMENTGROUPCODEField
        End Get
        Set(ByVal value As adjustmentcodetype)
            Me.cLAIMADJUSTMENTGROUPCODEField = value
        End Set
    End Property

    Public Property ADJUSTMENTREASONCODE1() As String
        Get
            Return Me.aDJUSTMENTREASONCODE1Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTREASONCODE1Field = value
        End Set
    End Property

    ''' <summary>
    ''' The amount text is stored verbatim, so "0.00" stays "0.00" and is not normalised to "0" the
    ''' way a number would be.
    ''' </summary>
    Public Property ADJUSTMENTAMOUNT1() As String
        Get
            Return Me.aDJUSTMENTAMOUNT1Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTAMOUNT1Field = value
        End Set
    End Property

    ''' <summary>
    ''' The quantity carries the nonNegativeInteger marker like the sequence number, while the
    ''' reason code and amount of the same slot do not.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property ADJUSTMENTQUANTITY1() As String
        Get
            Return Me.aDJUSTMENTQUANTITY1Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTQUANTITY1Field = value
        End Set
    End Property

    Public Property ADJUSTMENTREASONCODE2() As String
        Get
            Return Me.aDJUSTMENTREASONCODE2Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTREASONCODE2Field = value
        End Set
    End Property

    Public Property ADJUSTMENTAMOUNT2() As String
        Get
            Return Me.aDJUSTMENTAMOUNT2Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTAMOUNT2Field = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property ADJUSTMENTQUANTITY2() As String
        Get
            Return Me.aDJUSTMENTQUANTITY2Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTQUANTITY2Field = value
        End Set
    End Property

    Public Property ADJUSTMENTREASONCODE3() As String
        Get
            Return Me.aDJUSTMENTREASONCODE3Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTREASONCODE3Field = value
        End Set
    End Property

    Public Property ADJUSTMENTAMOUNT3() As String
        Get
            Return Me.aDJUSTMENTAMOUNT3Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTAMOUNT3Field = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property ADJUSTMENTQUANTITY3() As String
        Get
            Return Me.aDJUSTMENTQUANTITY3Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTQUANTITY3Field = value
        End Set
    End Property

    Public Property ADJUSTMENTREASONCODE4() As String
        Get
            Return Me.aDJUSTMENTREASONCODE4Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTREASONCODE4Field = value
        End Set
    End Property

    Public Property ADJUSTMENTAMOUNT4() As String
        Get
            Return Me.aDJUSTMENTAMOUNT4Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTAMOUNT4Field = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property ADJUSTMENTQUANTITY4() As String
        Get
            Return Me.aDJUSTMENTQUANTITY4Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTQUANTITY4Field = value
        End Set
    End Property

    Public Property ADJUSTMENTREASONCODE5() As String
        Get
            Return Me.aDJUSTMENTREASONCODE5Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTREASONCODE5Field = value
        End Set
    End Property

    Public Property ADJUSTMENTAMOUNT5() As String
        Get
            Return Me.aDJUSTMENTAMOUNT5Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTAMOUNT5Field = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property ADJUSTMENTQUANTITY5() As String
        Get
            Return Me.aDJUSTMENTQUANTITY5Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTQUANTITY5Field = value
        End Set
    End Property

    Public Property ADJUSTMENTREASONCODE6() As String
        Get
            Return Me.aDJUSTMENTREASONCODE6Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTREASONCODE6Field = value
        End Set
    End Property

    Public Property ADJUSTMENTAMOUNT6() As String
        Get
            Return Me.aDJUSTMENTAMOUNT6Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTAMOUNT6Field = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last slot. A seventh slot would need a new field, a "0" default in the
    ''' constructor to keep the fallback behaviour, and a quantity property with the same
    ''' nonNegativeInteger marker.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")> _
    Public Property ADJUSTMENTQUANTITY6() As String
        Get
            Return Me.aDJUSTMENTQUANTITY6Field
        End Get
        Set(ByVal value As String)
            Me.aDJUSTMENTQUANTITY6Field = value
        End Set
    End Property
End Class
