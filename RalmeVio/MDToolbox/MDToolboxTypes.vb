Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox

    ''' <summary>
    ''' A prescriber as sent to the service (UpdateDataForScreens, HIERegisterProvider and the prescriber lookups). The program passes none yet, so it carries no values of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Prescriber
        Inherits Object
    End Class

    ''' <summary>
    ''' The pharmacy search record of the GetPharmacy* calls, sent as the search and read back as GetPharmacyObj's list. No caller reads a value of it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Pharmacy
        Inherits Object
    End Class

    ''' <summary>
    ''' The organization search record of the HIE directory and pharmacy geo calls. No caller reads a value of it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Organization
        Inherits Object
    End Class

    ''' <summary>
    ''' The reply record of GetPharmacyGeoWTypeObj: its own type, so that it is not read back as the search record Organization. No caller reads a value of it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Organization2
        Inherits Object
    End Class

    ''' <summary>
    ''' The reply record of GetPharmacyDetailObj. No caller reads a value of it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class PharmacyDetail
        Inherits Object
    End Class

End Namespace
