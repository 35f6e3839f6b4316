''' <summary>
''' The code lists of the clearinghouse claim XML (DOCUMENTUBCLAIM and its EOB records), in the
''' style of the xsd-generated classes that use them: who the claim is paid to (XML_ClearingHouse
''' sets PT or BI) and the claim adjustment group code of an EOB adjustment (the X12 CAS groups).
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=False)> _
Public Enum billpaytotype
    PT
    BI
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.SerializableAttribute(), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=False)> _
Public Enum adjustmentcodetype
    CO
    CR
    OA
    PI
    PR
End Enum
