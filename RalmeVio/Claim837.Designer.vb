<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBCLAIMCODESPROCEDURE
    
    Private pROCEDURESEQField As String
    
    Private pROCEDURECODE1QUALIFIERField As String
    
    Private pROCEDURECODE1Field As String
    
    Private pROCEDUREDATE1Field As String
    
    Private pROCEDURECODE2QUALIFIERField As String
    
    Private pROCEDURECODE2Field As String
    
    Private pROCEDUREDATE2Field As String
    
    Private pROCEDURECODE3QUALIFIERField As String
    
    Private pROCEDURECODE3Field As String
    
    Private pROCEDUREDATE3Field As String
    
    Private pROCEDURECODE4QUALIFIERField As String
    
    Private pROCEDURECODE4Field As String
    
    Private pROCEDUREDATE4Field As String
    
    Private pROCEDURECODE5QUALIFIERField As String
    
    Private pROCEDURECODE5Field As String
    
    Private pROCEDUREDATE5Field As String
    
    Private pROCEDURECODE6QUALIFIERField As String
    
    Private pROCEDURECODE6Field As String
    
    Private pROCEDUREDATE6Field As String
    
    Private pROCEDURECODE7QUALIFIERField As String
    
    Private pROCEDURECODE7Field As String
    
    Private pROCEDUREDATE7Field As String
    
    Private pROCEDURECODE8QUALIFIERField As String
    
    Private pROCEDURECODE8Field As String
    
    Private pROCEDUREDATE8Field As String
    
    Private pROCEDURECODE9QUALIFIERField As String
    
    Private pROCEDURECODE9Field As String
    
    Private pROCEDUREDATE9Field As String
    
    Private pROCEDURECODE10QUALIFIERField As String
    
    Private pROCEDURECODE10Field As String
    
    Private pROCEDUREDATE10Field As String
    
    Private pROCEDURECODE11QUALIFIERField As String
    
    Private pROCEDURECODE11Field As String
    
    Private pROCEDUREDATE11Field As String
    
    Private pROCEDURECODE12QUALIFIERField As String
    
    Private pROCEDURECODE12Field As String
    
    Private pROCEDUREDATE12Field As String
    
    Public Sub New()
        MyBase.New
        Me.pROCEDURESEQField = CType(0,String)
        Me.pROCEDURECODE1Field = CType(0,String)
        Me.pROCEDUREDATE1Field = "00000000"
        Me.pROCEDURECODE2Field = CType(0,String)
        Me.pROCEDUREDATE2Field = "00000000"
        Me.pROCEDURECODE3Field = CType(0,String)
        Me.pROCEDUREDATE3Field = "00000000"
        Me.pROCEDURECODE4Field = CType(0,String)
        Me.pROCEDUREDATE4Field = "00000000"
        Me.pROCEDURECODE5Field = CType(0,String)
        Me.pROCEDUREDATE5Field = "00000000"
        Me.pROCEDURECODE6Field = CType(0,String)
        Me.pROCEDUREDATE6Field = "00000000"
        Me.pROCEDURECODE7Field = CType(0,String)
        Me.pROCEDUREDATE7Field = "00000000"
        Me.pROCEDURECODE8Field = CType(0,String)
        Me.pROCEDUREDATE8Field = "00000000"
        Me.pROCEDURECODE9Field = CType(0,String)
        Me.pROCEDUREDATE9Field = "00000000"
        Me.pROCEDURECODE10Field = CType(0,String)
        Me.pROCEDUREDATE10Field = "00000000"
        Me.pROCEDURECODE11Field = CType(0,String)
        Me.pROCEDUREDATE11Field = "00000000"
        Me.pROCEDURECODE12Field = CType(0,String)
        Me.pROCEDUREDATE12Field = "00000000"
    End Sub
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property PROCEDURESEQ() As String
        Get
            Return Me.pROCEDURESEQField
        End Get
        Set
            Me.pROCEDURESEQField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE1QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE1QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE1QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE1() As String
        Get
            Return Me.pROCEDURECODE1Field
        End Get
        Set
            Me.pROCEDURECODE1Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE1() As String
        Get
            Return Me.pROCEDUREDATE1Field
        End Get
        Set
            Me.pROCEDUREDATE1Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE2QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE2QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE2QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE2() As String
        Get
            Return Me.pROCEDURECODE2Field
        End Get
        Set
            Me.pROCEDURECODE2Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE2() As String
        Get
            Return Me.pROCEDUREDATE2Field
        End Get
        Set
            Me.pROCEDUREDATE2Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE3QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE3QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE3QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE3() As String
        Get
            Return Me.pROCEDURECODE3Field
        End Get
        Set
            Me.pROCEDURECODE3Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE3() As String
        Get
            Return Me.pROCEDUREDATE3Field
        End Get
        Set
            Me.pROCEDUREDATE3Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE4QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE4QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE4QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE4() As String
        Get
            Return Me.pROCEDURECODE4Field
        End Get
        Set
            Me.pROCEDURECODE4Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE4() As String
        Get
            Return Me.pROCEDUREDATE4Field
        End Get
        Set
            Me.pROCEDUREDATE4Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE5QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE5QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE5QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE5() As String
        Get
            Return Me.pROCEDURECODE5Field
        End Get
        Set
            Me.pROCEDURECODE5Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE5() As String
        Get
            Return Me.pROCEDUREDATE5Field
        End Get
        Set
            Me.pROCEDUREDATE5Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE6QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE6QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE6QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE6() As String
        Get
            Return Me.pROCEDURECODE6Field
        End Get
        Set
            Me.pROCEDURECODE6Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE6() As String
        Get
            Return Me.pROCEDUREDATE6Field
        End Get
        Set
            Me.pROCEDUREDATE6Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE7QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE7QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE7QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE7() As String
        Get
            Return Me.pROCEDURECODE7Field
        End Get
        Set
            Me.pROCEDURECODE7Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE7() As String
        Get
            Return Me.pROCEDUREDATE7Field
        End Get
        Set
            Me.pROCEDUREDATE7Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE8QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE8QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE8QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE8() As String
        Get
            Return Me.pROCEDURECODE8Field
        End Get
        Set
            Me.pROCEDURECODE8Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE8() As String
        Get
            Return Me.pROCEDUREDATE8Field
        End Get
        Set
            Me.pROCEDUREDATE8Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE9QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE9QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE9QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE9() As String
        Get
            Return Me.pROCEDURECODE9Field
        End Get
        Set
            Me.pROCEDURECODE9Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE9() As String
        Get
            Return Me.pROCEDUREDATE9Field
        End Get
        Set
            Me.pROCEDUREDATE9Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE10QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE10QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE10QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE10() As String
        Get
            Return Me.pROCEDURECODE10Field
        End Get
        Set
            Me.pROCEDURECODE10Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE10() As String
        Get
            Return Me.pROCEDUREDATE10Field
        End Get
        Set
            Me.pROCEDUREDATE10Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE11QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE11QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE11QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE11() As String
        Get
            Return Me.pROCEDURECODE11Field
        End Get
        Set
            Me.pROCEDURECODE11Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE11() As String
        Get
            Return Me.pROCEDUREDATE11Field
        End Get
        Set
            Me.pROCEDUREDATE11Field = value
        End Set
    End Property
    
    Public Property PROCEDURECODE12QUALIFIER() As String
        Get
            Return Me.pROCEDURECODE12QUALIFIERField
        End Get
        Set
            Me.pROCEDURECODE12QUALIFIERField = value
        End Set
    End Property
    
    Public Property PROCEDURECODE12() As String
        Get
            Return Me.pROCEDURECODE12Field
        End Get
        Set
            Me.pROCEDURECODE12Field = value
        End Set
    End Property
    
    Public Property PROCEDUREDATE12() As String
        Get
            Return Me.pROCEDUREDATE12Field
        End Get
        Set
            Me.pROCEDUREDATE12Field = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCESPAN
    
    Private oCCURRENCESPANSEQField As String
    
    Private oCCURRENCECODESPAN1Field As String
    
    Private oCCURRENCECODESPANFROM1Field As String
    
    Private oCCURRENCECODESPANTO1Field As String
    
    Private oCCURRENCECODESPAN2Field As String
    
    Private oCCURRENCECODESPANFROM2Field As String
    
    Private oCCURRENCECODESPANTO2Field As String
    
    Private oCCURRENCECODESPAN3Field As String
    
    Private oCCURRENCECODESPANFROM3Field As String
    
    Private oCCURRENCECODESPANTO3Field As String
    
    Private oCCURRENCECODESPAN4Field As String
    
    Private oCCURRENCECODESPANFROM4Field As String
    
    Private oCCURRENCECODESPANTO4Field As String
    
    Private oCCURRENCECODESPAN5Field As String
    
    Private oCCURRENCECODESPANFROM5Field As String
    
    Private oCCURRENCECODESPANTO5Field As String
    
    Private oCCURRENCECODESPAN6Field As String
    
    Private oCCURRENCECODESPANFROM6Field As String
    
    Private oCCURRENCECODESPANTO6Field As String
    
    Private oCCURRENCECODESPAN7Field As String
    
    Private oCCURRENCECODESPANFROM7Field As String
    
    Private oCCURRENCECODESPANTO7Field As String
    
    Private oCCURRENCECODESPAN8Field As String
    
    Private oCCURRENCECODESPANFROM8Field As String
    
    Private oCCURRENCECODESPANTO8Field As String
    
    Private oCCURRENCECODESPAN9Field As String
    
    Private oCCURRENCECODESPANFROM9Field As String
    
    Private oCCURRENCECODESPANTO9Field As String
    
    Private oCCURRENCECODESPAN10Field As String
    
    Private oCCURRENCECODESPANFROM10Field As String
    
    Private oCCURRENCECODESPANTO10Field As String
    
    Private oCCURRENCECODESPAN11Field As String
    
    Private oCCURRENCECODESPANFROM11Field As String
    
    Private oCCURRENCECODESPANTO11Field As String
    
    Private oCCURRENCECODESPAN12Field As String
    
    Private oCCURRENCECODESPANFROM12Field As String
    
    Private oCCURRENCECODESPANTO12Field As String
    
    Public Sub New()
        MyBase.New
        Me.oCCURRENCESPANSEQField = CType(0,String)
        Me.oCCURRENCECODESPAN1Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM1Field = "00000000"
        Me.oCCURRENCECODESPANTO1Field = "00000000"
        Me.oCCURRENCECODESPAN2Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM2Field = "00000000"
        Me.oCCURRENCECODESPANTO2Field = "00000000"
        Me.oCCURRENCECODESPAN3Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM3Field = "00000000"
        Me.oCCURRENCECODESPANTO3Field = "00000000"
        Me.oCCURRENCECODESPAN4Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM4Field = "00000000"
        Me.oCCURRENCECODESPANTO4Field = "00000000"
        Me.oCCURRENCECODESPAN5Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM5Field = "00000000"
        Me.oCCURRENCECODESPANTO5Field = "00000000"
        Me.oCCURRENCECODESPAN6Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM6Field = "00000000"
        Me.oCCURRENCECODESPANTO6Field = "00000000"
        Me.oCCURRENCECODESPAN7Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM7Field = "00000000"
        Me.oCCURRENCECODESPANTO7Field = "00000000"
        Me.oCCURRENCECODESPAN8Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM8Field = "00000000"
        Me.oCCURRENCECODESPANTO8Field = "00000000"
        Me.oCCURRENCECODESPAN9Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM9Field = "00000000"
        Me.oCCURRENCECODESPANTO9Field = "00000000"
        Me.oCCURRENCECODESPAN10Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM10Field = "00000000"
        Me.oCCURRENCECODESPANTO10Field = "00000000"
        Me.oCCURRENCECODESPAN11Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM11Field = "00000000"
        Me.oCCURRENCECODESPANTO11Field = "00000000"
        Me.oCCURRENCECODESPAN12Field = CType(0,String)
        Me.oCCURRENCECODESPANFROM12Field = "00000000"
        Me.oCCURRENCECODESPANTO12Field = "00000000"
    End Sub
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property OCCURRENCESPANSEQ() As String
        Get
            Return Me.oCCURRENCESPANSEQField
        End Get
        Set
            Me.oCCURRENCESPANSEQField = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN1() As String
        Get
            Return Me.oCCURRENCECODESPAN1Field
        End Get
        Set
            Me.oCCURRENCECODESPAN1Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM1() As String
        Get
            Return Me.oCCURRENCECODESPANFROM1Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM1Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO1() As String
        Get
            Return Me.oCCURRENCECODESPANTO1Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO1Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN2() As String
        Get
            Return Me.oCCURRENCECODESPAN2Field
        End Get
        Set
            Me.oCCURRENCECODESPAN2Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM2() As String
        Get
            Return Me.oCCURRENCECODESPANFROM2Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM2Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO2() As String
        Get
            Return Me.oCCURRENCECODESPANTO2Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO2Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN3() As String
        Get
            Return Me.oCCURRENCECODESPAN3Field
        End Get
        Set
            Me.oCCURRENCECODESPAN3Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM3() As String
        Get
            Return Me.oCCURRENCECODESPANFROM3Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM3Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO3() As String
        Get
            Return Me.oCCURRENCECODESPANTO3Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO3Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN4() As String
        Get
            Return Me.oCCURRENCECODESPAN4Field
        End Get
        Set
            Me.oCCURRENCECODESPAN4Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM4() As String
        Get
            Return Me.oCCURRENCECODESPANFROM4Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM4Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO4() As String
        Get
            Return Me.oCCURRENCECODESPANTO4Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO4Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN5() As String
        Get
            Return Me.oCCURRENCECODESPAN5Field
        End Get
        Set
            Me.oCCURRENCECODESPAN5Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM5() As String
        Get
            Return Me.oCCURRENCECODESPANFROM5Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM5Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO5() As String
        Get
            Return Me.oCCURRENCECODESPANTO5Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO5Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN6() As String
        Get
            Return Me.oCCURRENCECODESPAN6Field
        End Get
        Set
            Me.oCCURRENCECODESPAN6Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM6() As String
        Get
            Return Me.oCCURRENCECODESPANFROM6Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM6Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO6() As String
        Get
            Return Me.oCCURRENCECODESPANTO6Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO6Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN7() As String
        Get
            Return Me.oCCURRENCECODESPAN7Field
        End Get
        Set
            Me.oCCURRENCECODESPAN7Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM7() As String
        Get
            Return Me.oCCURRENCECODESPANFROM7Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM7Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO7() As String
        Get
            Return Me.oCCURRENCECODESPANTO7Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO7Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN8() As String
        Get
            Return Me.oCCURRENCECODESPAN8Field
        End Get
        Set
            Me.oCCURRENCECODESPAN8Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM8() As String
        Get
            Return Me.oCCURRENCECODESPANFROM8Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM8Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO8() As String
        Get
            Return Me.oCCURRENCECODESPANTO8Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO8Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN9() As String
        Get
            Return Me.oCCURRENCECODESPAN9Field
        End Get
        Set
            Me.oCCURRENCECODESPAN9Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM9() As String
        Get
            Return Me.oCCURRENCECODESPANFROM9Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM9Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO9() As String
        Get
            Return Me.oCCURRENCECODESPANTO9Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO9Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN10() As String
        Get
            Return Me.oCCURRENCECODESPAN10Field
        End Get
        Set
            Me.oCCURRENCECODESPAN10Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM10() As String
        Get
            Return Me.oCCURRENCECODESPANFROM10Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM10Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO10() As String
        Get
            Return Me.oCCURRENCECODESPANTO10Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO10Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN11() As String
        Get
            Return Me.oCCURRENCECODESPAN11Field
        End Get
        Set
            Me.oCCURRENCECODESPAN11Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM11() As String
        Get
            Return Me.oCCURRENCECODESPANFROM11Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM11Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO11() As String
        Get
            Return Me.oCCURRENCECODESPANTO11Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO11Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPAN12() As String
        Get
            Return Me.oCCURRENCECODESPAN12Field
        End Get
        Set
            Me.oCCURRENCECODESPAN12Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANFROM12() As String
        Get
            Return Me.oCCURRENCECODESPANFROM12Field
        End Get
        Set
            Me.oCCURRENCECODESPANFROM12Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODESPANTO12() As String
        Get
            Return Me.oCCURRENCECODESPANTO12Field
        End Get
        Set
            Me.oCCURRENCECODESPANTO12Field = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true)>  _
Public Class DOCUMENTUBCLAIMUBCLAIMCODESOCCURRENCE
    
    Private oCCURENCESEQField As String
    
    Private oCCURRENCECODE1Field As String
    
    Private oCCURRENCECODEDATE1Field As String
    
    Private oCCURRENCECODE2Field As String
    
    Private oCCURRENCECODEDATE2Field As String
    
    Private oCCURRENCECODE3Field As String
    
    Private oCCURRENCECODEDATE3Field As String
    
    Private oCCURRENCECODE4Field As String
    
    Private oCCURRENCECODEDATE4Field As String
    
    Private oCCURRENCECODE5Field As String
    
    Private oCCURRENCECODEDATE5Field As String
    
    Private oCCURRENCECODE6Field As String
    
    Private oCCURRENCECODEDATE6Field As String
    
    Private oCCURRENCECODE7Field As String
    
    Private oCCURRENCECODEDATE7Field As String
    
    Private oCCURRENCECODE8Field As String
    
    Private oCCURRENCECODEDATE8Field As String
    
    Private oCCURRENCECODE9Field As String
    
    Private oCCURRENCECODEDATE9Field As String
    
    Private oCCURRENCECODE10Field As String
    
    Private oCCURRENCECODEDATE10Field As String
    
    Private oCCURRENCECODE11Field As String
    
    Private oCCURRENCECODEDATE11Field As String
    
    Private oCCURRENCECODE12Field As String
    
    Private oCCURRENCECODEDATE12Field As String
    
    Public Sub New()
        MyBase.New
        Me.oCCURENCESEQField = CType(0,String)
        Me.oCCURRENCECODE1Field = CType(0,String)
        Me.oCCURRENCECODEDATE1Field = "00000000"
        Me.oCCURRENCECODE2Field = CType(0,String)
        Me.oCCURRENCECODEDATE2Field = "00000000"
        Me.oCCURRENCECODE3Field = CType(0,String)
        Me.oCCURRENCECODEDATE3Field = "00000000"
        Me.oCCURRENCECODE4Field = CType(0,String)
        Me.oCCURRENCECODEDATE4Field = "00000000"
        Me.oCCURRENCECODE5Field = CType(0,String)
        Me.oCCURRENCECODEDATE5Field = "00000000"
        Me.oCCURRENCECODE6Field = CType(0,String)
        Me.oCCURRENCECODEDATE6Field = "00000000"
        Me.oCCURRENCECODE7Field = CType(0,String)
        Me.oCCURRENCECODEDATE7Field = "00000000"
        Me.oCCURRENCECODE8Field = CType(0,String)
        Me.oCCURRENCECODEDATE8Field = "00000000"
        Me.oCCURRENCECODE9Field = CType(0,String)
        Me.oCCURRENCECODEDATE9Field = "00000000"
        Me.oCCURRENCECODE10Field = CType(0,String)
        Me.oCCURRENCECODEDATE10Field = "00000000"
        Me.oCCURRENCECODE11Field = CType(0,String)
        Me.oCCURRENCECODEDATE11Field = "00000000"
        Me.oCCURRENCECODE12Field = CType(0,String)
        Me.oCCURRENCECODEDATE12Field = "00000000"
    End Sub
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="nonNegativeInteger")>  _
    Public Property OCCURENCESEQ() As String
        Get
            Return Me.oCCURENCESEQField
        End Get
        Set
            Me.oCCURENCESEQField = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE1() As String
        Get
            Return Me.oCCURRENCECODE1Field
        End Get
        Set
            Me.oCCURRENCECODE1Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE1() As String
        Get
            Return Me.oCCURRENCECODEDATE1Field
        End Get
        Set
            Me.oCCURRENCECODEDATE1Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE2() As String
        Get
            Return Me.oCCURRENCECODE2Field
        End Get
        Set
            Me.oCCURRENCECODE2Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE2() As String
        Get
            Return Me.oCCURRENCECODEDATE2Field
        End Get
        Set
            Me.oCCURRENCECODEDATE2Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE3() As String
        Get
            Return Me.oCCURRENCECODE3Field
        End Get
        Set
            Me.oCCURRENCECODE3Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE3() As String
        Get
            Return Me.oCCURRENCECODEDATE3Field
        End Get
        Set
            Me.oCCURRENCECODEDATE3Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE4() As String
        Get
            Return Me.oCCURRENCECODE4Field
        End Get
        Set
            Me.oCCURRENCECODE4Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE4() As String
        Get
            Return Me.oCCURRENCECODEDATE4Field
        End Get
        Set
            Me.oCCURRENCECODEDATE4Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE5() As String
        Get
            Return Me.oCCURRENCECODE5Field
        End Get
        Set
            Me.oCCURRENCECODE5Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE5() As String
        Get
            Return Me.oCCURRENCECODEDATE5Field
        End Get
        Set
            Me.oCCURRENCECODEDATE5Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE6() As String
        Get
            Return Me.oCCURRENCECODE6Field
        End Get
        Set
            Me.oCCURRENCECODE6Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE6() As String
        Get
            Return Me.oCCURRENCECODEDATE6Field
        End Get
        Set
            Me.oCCURRENCECODEDATE6Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE7() As String
        Get
            Return Me.oCCURRENCECODE7Field
        End Get
        Set
            Me.oCCURRENCECODE7Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE7() As String
        Get
            Return Me.oCCURRENCECODEDATE7Field
        End Get
        Set
            Me.oCCURRENCECODEDATE7Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE8() As String
        Get
            Return Me.oCCURRENCECODE8Field
        End Get
        Set
            Me.oCCURRENCECODE8Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE8() As String
        Get
            Return Me.oCCURRENCECODEDATE8Field
        End Get
        Set
            Me.oCCURRENCECODEDATE8Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE9() As String
        Get
            Return Me.oCCURRENCECODE9Field
        End Get
        Set
            Me.oCCURRENCECODE9Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE9() As String
        Get
            Return Me.oCCURRENCECODEDATE9Field
        End Get
        Set
            Me.oCCURRENCECODEDATE9Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE10() As String
        Get
            Return Me.oCCURRENCECODE10Field
        End Get
        Set
            Me.oCCURRENCECODE10Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE10() As String
        Get
            Return Me.oCCURRENCECODEDATE10Field
        End Get
        Set
            Me.oCCURRENCECODEDATE10Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE11() As String
        Get
            Return Me.oCCURRENCECODE11Field
        End Get
        Set
            Me.oCCURRENCECODE11Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE11() As String
        Get
            Return Me.oCCURRENCECODEDATE11Field
        End Get
        Set
            Me.oCCURRENCECODEDATE11Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODE12() As String
        Get
            Return Me.oCCURRENCECODE12Field
        End Get
        Set
            Me.oCCURRENCECODE12Field = value
        End Set
    End Property
    
    Public Property OCCURRENCECODEDATE12() As String
        Get
            Return Me.oCCURRENCECODEDATE12Field
        End Get
        Set
            Me.oCCURRENCECODEDATE12Field = value
        End Set
    End Property
End Class
