Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum claimfilingcodetype As Long
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("09")>  _
    Item09 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13 = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14 = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15 = 64
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("16")>  _
    Item16 = 128
    
    '''<remarks/>
    BL = 256
    
    '''<remarks/>
    CH = 512
    
    '''<remarks/>
    CI = 1024
    
    '''<remarks/>
    DS = 2048
    
    '''<remarks/>
    HM = 4096
    
    '''<remarks/>
    LI = 8192
    
    '''<remarks/>
    LM = 16384
    
    '''<remarks/>
    MA = 32768
    
    '''<remarks/>
    MB = 65536
    
    '''<remarks/>
    MC = 131072
    
    '''<remarks/>
    [OF] = 262144
    
    '''<remarks/>
    TV = 524288
    
    '''<remarks/>
    VA = 1048576
    
    '''<remarks/>
    WC = 2097152
    
    '''<remarks/>
    ZZ = 4194304
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum contracttypecodetype
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("01")>  _
    Item01 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("02")>  _
    Item02 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("03")>  _
    Item03 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("04")>  _
    Item04 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("05")>  _
    Item05 = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("06")>  _
    Item06 = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("09")>  _
    Item09 = 64
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum delayreasoncodetype
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")>  _
    Item4 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")>  _
    Item5 = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")>  _
    Item6 = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("7")>  _
    Item7 = 64
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("8")>  _
    Item8 = 128
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("9")>  _
    Item9 = 256
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 512
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11 = 1024
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum entitytype
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2 = 2
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum medicareassignmenttype
    
    '''<remarks/>
    A = 1
    
    '''<remarks/>
    C = 2
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum notecodetype
    
    '''<remarks/>
    ALG = 1
    
    '''<remarks/>
    DCP = 2
    
    '''<remarks/>
    DGN = 4
    
    '''<remarks/>
    DME = 8
    
    '''<remarks/>
    MED = 16
    
    '''<remarks/>
    NTR = 32
    
    '''<remarks/>
    ODT = 64
    
    '''<remarks/>
    RHB = 128
    
    '''<remarks/>
    RLH = 256
    
    '''<remarks/>
    RNH = 512
    
    '''<remarks/>
    [SET] = 1024
    
    '''<remarks/>
    SFM = 2048
    
    '''<remarks/>
    SPT = 4096
    
    '''<remarks/>
    UPI = 8192
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum payerqualtype
    
    '''<remarks/>
    PI = 1
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum payerrefqualtype
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2U")>  _
    Item2U = 1
    
    '''<remarks/>
    FY = 2
    
    '''<remarks/>
    NF = 4
    
    '''<remarks/>
    TJ = 8
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum pricingmethodtype
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("00")>  _
    Item00 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("01")>  _
    Item01 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("02")>  _
    Item02 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("03")>  _
    Item03 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("04")>  _
    Item04 = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("05")>  _
    Item05 = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("06")>  _
    Item06 = 64
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("07")>  _
    Item07 = 128
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("08")>  _
    Item08 = 256
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("09")>  _
    Item09 = 512
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 1024
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")>  _
    Item11 = 2048
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")>  _
    Item12 = 4096
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")>  _
    Item13 = 8192
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("14")>  _
    Item14 = 16384
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum principalproccodequaltype
    
    '''<remarks/>
    BP = 1
    
    '''<remarks/>
    BR = 2
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum procedurecodequaltype
    
    '''<remarks/>
    HC = 1
    
    '''<remarks/>
    IV = 2
    
    '''<remarks/>
    N1 = 4
    
    '''<remarks/>
    N2 = 8
    
    '''<remarks/>
    N3 = 16
    
    '''<remarks/>
    N4 = 32
    
    '''<remarks/>
    ZZ = 64
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum procedureunittype
    
    '''<remarks/>
    UN = 1
    
    '''<remarks/>
    n = 2
    
    '''<remarks/>
    DA = 4
    
    '''<remarks/>
    F2 = 16
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum ref2010 As Long
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("0B")>  _
    Item0B = 1
    
    '''<remarks/>
    ob = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1A")>  _
    Item1A = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1B")>  _
    Item1B = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1C")>  _
    Item1C = 64
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1D")>  _
    Item1D = 256
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1G")>  _
    Item1G = 1024
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1H")>  _
    Item1H = 4096
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1J")>  _
    Item1J = 16384
    
    '''<remarks/>
    B3 = 65536
    
    '''<remarks/>
    BQ = 262144
    
    '''<remarks/>
    EI = 1048576
    
    '''<remarks/>
    FH = 4194304
    
    '''<remarks/>
    G2 = 16777216
    
    '''<remarks/>
    G5 = 67108864
    
    '''<remarks/>
    LU = 268435456
    
    '''<remarks/>
    SY = 1073741824
    
    '''<remarks/>
    X5 = 4294967296L
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum relationshipcodetype
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("01")>  _
    Item01 = 1
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("04")>  _
    Item04 = 2
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("05")>  _
    Item05 = 4
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("07")>  _
    Item07 = 8
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")>  _
    Item10 = 16
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("15")>  _
    Item15 = 32
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("17")>  _
    Item17 = 64
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("18")>  _
    Item18 = 128
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("19")>  _
    Item19 = 256
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("20")>  _
    Item20 = 512
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("21")>  _
    Item21 = 1024
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("22")>  _
    Item22 = 2048
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("23")>  _
    Item23 = 4096
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("24")>  _
    Item24 = 8192
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("29")>  _
    Item29 = 16384
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("32")>  _
    Item32 = 32768
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("33")>  _
    Item33 = 65536
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("36")>  _
    Item36 = 131072
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("39")>  _
    Item39 = 262144
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("40")>  _
    Item40 = 524288
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("41")>  _
    Item41 = 1048576
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("43")>  _
    Item43 = 2097152
    
    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("53")>  _
    Item53 = 4194304
    
    '''<remarks/>
    G8 = 8388608
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum releaseinfocodetype
    
    '''<remarks/>
    A = 1
    
    '''<remarks/>
    I = 2
    
    '''<remarks/>
    M = 4
    
    '''<remarks/>
    N = 8
    
    '''<remarks/>
    O = 16
    
    '''<remarks/>
    Y = 32
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum yesnotype
    
    '''<remarks/>
    Y = 1
    
    '''<remarks/>
    N = 2
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum billpaytotype
    
    '''<remarks/>
    BI = 1
    
    '''<remarks/>
    PT = 2
End Enum

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.FlagsAttribute()>  _
Public Enum adjustmentcodetype
    
    '''<remarks/>
    CO = 1
    
    '''<remarks/>
    CR = 2
    
    '''<remarks/>
    OA = 4
    
    '''<remarks/>
    PI = 8
    
    '''<remarks/>
    PR = 16
End Enum
