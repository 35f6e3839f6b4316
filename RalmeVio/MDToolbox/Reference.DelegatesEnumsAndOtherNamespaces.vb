' Declares the callback delegates and enumerations used by two SOAP client proxies, the small set
' of types a masked-input helper exchanges, and one WCF service contract. Every delegate in
' MDToolbox and MerchantWARE has the usual sender-plus-arguments event shape, and each is matched
' by name to an arguments type for the same remote operation, so a subscriber attaches a method of
' that exact signature and reads the call's outcome from the arguments object. The MDToolbox enums
' carry XmlType attributes, so XmlSerializer writes and reads them as member names inside the
' service's XML namespace rather than as numbers. The bsMask types describe which keyboard event
' is being processed, whether it was consumed, and the text, caret and selection state handed
' along with it. melveniaServiceSoap is a request/response contract that WCF turns into a working
' client at runtime, for example through ChannelFactory.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox

    ''' <summary>
    ''' Delegates here follow one naming rule: an operation named X gets XCompletedEventHandler,
    ''' whose second parameter is XCompletedEventArgs. Renaming either side breaks every handler
    ''' that refers to it. Each operation also has its own delegate type, so a handler whose second
    ''' parameter is one operation's arguments type can't be attached to another operation's event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPrescriberAllowedSuffixStrCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrescriberAllowedSuffixStrCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPrescriptionRouteHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrescriptionRouteHistoryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPrescriptionsByPrescriberCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrescriptionsByPrescriberCompletedEventArgs)

    ''' <summary>
    ''' Patient prescriptions come in three variants: this plain one, an Obj one and an XML one.
    ''' Each has its own arguments type, so switching a caller from one variant to another also
    ''' means changing its handler's signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPrescriptionsForPatientCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrescriptionsForPatientCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPrescriptionsForPatientObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrescriptionsForPatientObjCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPrescriptionsForPatientXMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrescriptionsForPatientXMLCompletedEventArgs)

    ''' <summary>
    ''' The DS and Obj suffixes mark separate remote operations for the same data, here refill
    ''' requests. Their delegates aren't interchangeable even though the operations look alike.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillRequestDetailDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillRequestDetailDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillRequestbyMsgIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillRequestbyMsgIdCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillRequestsAllDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillRequestsAllDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillRequestsAllObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillRequestsAllObjCompletedEventArgs)

    ''' <summary>
    ''' The count operation has its own delegate and arguments type, apart from the DS and Obj list
    ''' operations above it. A caller that needs both the count and a list subscribes to two events.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillRequestsCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillRequestsCountCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillRequestsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillRequestsDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRefillResponseDenialCodesDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetRefillResponseDenialCodesDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetRxPendingSummaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetRxPendingSummaryCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetVaccineNDCPackagingDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetVaccineNDCPackagingDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GeteSendMessageStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GeteSendMessageStatusCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GeteSendRefillMessageStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GeteSendRefillMessageStatusCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEGetDirectoryDSCompletedEventHandler(ByVal sender As Object, ByVal e As HIEGetDirectoryDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEGetDirectoryObjCompletedEventHandler(ByVal sender As Object, ByVal e As HIEGetDirectoryObjCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEGetMessageDetailCompletedEventHandler(ByVal sender As Object, ByVal e As HIEGetMessageDetailCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEGetMessagesDSCompletedEventHandler(ByVal sender As Object, ByVal e As HIEGetMessagesDSCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEGetMessagesObjCompletedEventHandler(ByVal sender As Object, ByVal e As HIEGetMessagesObjCompletedEventArgs)

    ''' <summary>
    ''' The UTC variant of the message fetch is a separate operation with its own arguments type. A
    ''' handler written for HIEGetMessagesObj can't be reused for it as is.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEGetMessagesUTCObjCompletedEventHandler(ByVal sender As Object, ByVal e As HIEGetMessagesUTCObjCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIERegisterOrganizationCompletedEventHandler(ByVal sender As Object, ByVal e As HIERegisterOrganizationCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIERegisterProviderCompletedEventHandler(ByVal sender As Object, ByVal e As HIERegisterProviderCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEUpdateMsgStatusCompletedEventHandler(ByVal sender As Object, ByVal e As HIEUpdateMsgStatusCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub HIEeSendMessageCompletedEventHandler(ByVal sender As Object, ByVal e As HIEeSendMessageCompletedEventArgs)

    ''' <summary>
    ''' HIERouteStatus members take the values 0 to 3 in declaration order, so an uninitialized
    ''' variable of this type reads as NotRouted. XmlSerializer sends member names, so renaming a
    ''' member changes what goes over the wire, while reordering changes only the numbers stored
    ''' locally.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum HIERouteStatus
        NotRouted
        Sent
        SentVerified
        Failed
    End Enum

    ''' <summary>
    ''' Language holds six members numbered 0 to 5, with English as the default value. The Ped
    ''' members are distinct values, not a flag combined with a base language, so code can't test
    ''' for them with bitwise operations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum Language
        English
        Spanish
        French
        EnglishPed
        SpanishPed
        FrenchPed
    End Enum

    ''' <summary>
    ''' NameType and RXType (below) both have a member called Both with value 2. They are still
    ''' separate types, so one can't be assigned to the other without an explicit conversion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum NameType
        Brand
        Generic
        Both
    End Enum

    ''' <summary>
    ''' New refill requests default to NewNotRespondedTo (0). The three Sent states follow in order,
    ''' so code comparing numerically, for example status &gt; NewNotRespondedTo, depends on this
    ''' order staying as it is.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum RXRefillReqStatus
        NewNotRespondedTo
        SentResponse
        SentResponseVerified
        SentResponseError
    End Enum

    ''' <summary>
    ''' NotAnswered is 0 and so is the default for a fresh value. DeniedNewRxToFollow is a member of
    ''' its own rather than a variant of Denied, so a check for Denied alone won't match it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum RXRefillResponse
        NotAnswered
        Approved
        Denied
        DeniedNewRxToFollow
    End Enum

    ''' <summary>
    ''' RXRouteStatus has the same members in the same order as HIERouteStatus. CType between the
    ''' two maps by number, for example Sent is 1 in both, and it stays correct only while both
    ''' lists keep identical order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum RXRouteStatus
        NotRouted
        Sent
        SentVerified
        Failed
    End Enum

    ''' <summary>
    ''' RXStatus runs from Pending (0) to Deleted (5). Because XML carries the names, a value the
    ''' serializer doesn't recognize fails deserialization instead of falling back to a number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum RXStatus
        Pending
        Ordered
        Current
        Historical
        Discontinued
        Deleted
    End Enum

    ''' <summary>
    ''' RXType picks prescription, over-the-counter or Both. With no explicit numbers, RX is 0 and
    ''' is the default.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum RXType
        RX
        OTC
        Both
    End Enum

    ''' <summary>
    ''' RegisterPrescriber's delegate sits among the enums, but it pairs with
    ''' RegisterPrescriberCompletedEventArgs like every other handler here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub RegisterPrescriberCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterPrescriberCompletedEventArgs)

    ''' <summary>
    ''' SearchLike has only two modes. BeginsWith is 0 and is what an unassigned field of this type
    ''' holds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum SearchLike
        BeginsWith
        Contains
    End Enum

    ''' <summary>
    ''' SearchName chooses which name field a search matches: the display name, the generic name, or
    ''' Both (2).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum SearchName
        DrugDisplayName
        GenericName
        Both
    End Enum

    ''' <summary>
    ''' SearchType lists six search sources numbered 0 to 5 in declaration order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum SearchType
        Name
        Common
        ''' <summary>
        ''' The brackets only escape the VB keyword Class. The member's name, and so its serialized
        ''' form, is Class without brackets.
        ''' </summary>
        [Class]
        Diagnosis
        Favs
        Supplies
    End Enum

    ''' <summary>
    ''' Error is declared first and so is 0. A Status that was never assigned therefore reads as
    ''' Error, not Success, and code must set Success explicitly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")> _
    Public Enum Status
        ''' <summary>
        ''' Brackets escape the keyword Error. The name used in XML is plain Error.
        ''' </summary>
        [Error]
        Success
    End Enum

    ''' <summary>
    ''' The Update and eSend delegates below follow the same pairing rule as the ones above: one
    ''' handler type and one arguments type per remote operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UpdateDataForScreensCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDataForScreensCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UpdateDataPatientVitalsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDataPatientVitalsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UpdateErrorMessageAlertCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateErrorMessageAlertCompleteCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UpdatePrescriberFavRetIdsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePrescriberFavRetIdsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UpdatePrescriberFavsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePrescriberFavsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub UpdatePrintedCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePrintedCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub WebServiceTestCompletedEventHandler(ByVal sender As Object, ByVal e As WebServiceTestCompletedEventArgs)

    ''' <summary>
    ''' Cancel and new-prescription sends each have their own completion delegate. Code that tracks
    ''' both must subscribe to both events.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub eSendCancelRxCompletedEventHandler(ByVal sender As Object, ByVal e As eSendCancelRxCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub eSendNewRxCompletedEventHandler(ByVal sender As Object, ByVal e As eSendNewRxCompletedEventArgs)

    ''' <summary>
    ''' The WSpv variant of eSendNewRx is a separate operation with its own arguments type, not an
    ''' overload of eSendNewRx.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub eSendNewRxWSpvCompletedEventHandler(ByVal sender As Object, ByVal e As eSendNewRxWSpvCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub eSendRefillReqResponseCompletedEventHandler(ByVal sender As Object, ByVal e As eSendRefillReqResponseCompletedEventArgs)

End Namespace

Namespace MerchantWARE

    ''' <summary>
    ''' MerchantWARE delegates use the same name-pairing rule as the MDToolbox ones but live in a
    ''' separate namespace. Code using both proxies must import or qualify the right namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ApplyTipCompletedEventHandler(ByVal sender As Object, ByVal e As ApplyTipCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueBatchCompletedEventHandler(ByVal sender As Object, ByVal e As IssueBatchCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueDebitSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueDebitSaleCompletedEventArgs)

    ''' <summary>
    ''' Encrypted, Keyed and Swiped transactions each get separate delegates for sale, level 2 sale,
    ''' pre-auth and refund. A change to one entry method doesn't carry over to the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueEncryptedLevel2SaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueEncryptedLevel2SaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueEncryptedPreAuthCompletedEventHandler(ByVal sender As Object, ByVal e As IssueEncryptedPreAuthCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueEncryptedRefundCompletedEventHandler(ByVal sender As Object, ByVal e As IssueEncryptedRefundCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueEncryptedSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueEncryptedSaleCompletedEventArgs)

    ''' <summary>
    ''' The EBT operations split into balance check, cash benefit sale, food stamp refund and food
    ''' stamp sale, and each is repeated for keyed and swiped entry.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedEBTBalanceCheckCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedEBTBalanceCheckCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedEBTCashBenefitSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedEBTCashBenefitSaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedEBTFoodStampRefundCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedEBTFoodStampRefundCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedEBTFoodStampSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedEBTFoodStampSaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedForceCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedForceCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedLevel2SaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedLevel2SaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedPreAuthCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedPreAuthCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedRefundCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedRefundCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueKeyedSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueKeyedSaleCompletedEventArgs)

    ''' <summary>
    ''' Post-auth has no Keyed or Swiped variant among these delegates, unlike pre-auth.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssuePostAuthCompletedEventHandler(ByVal sender As Object, ByVal e As IssuePostAuthCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedEBTBalanceCheckCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedEBTBalanceCheckCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedEBTCashBenefitSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedEBTCashBenefitSaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedEBTFoodStampRefundCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedEBTFoodStampRefundCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedEBTFoodStampSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedEBTFoodStampSaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedLevel2SaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedLevel2SaleCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedPreAuthCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedPreAuthCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedRefundCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedRefundCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueSwipedSaleCompletedEventHandler(ByVal sender As Object, ByVal e As IssueSwipedSaleCompletedEventArgs)

    ''' <summary>
    ''' Void has a single delegate shared by no other operation, and it sits last in this group.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub IssueVoidCompletedEventHandler(ByVal sender As Object, ByVal e As IssueVoidCompletedEventArgs)

End Namespace

Namespace bsMask
    ''' <summary>
    ''' TimeFormats is stored as a Byte and starts at 1, so no member has the value 0. A TimeFormats
    ''' field that was never assigned holds 0 and equals neither AMPM nor Military.
    ''' </summary>
    Public Enum TimeFormats As Byte
        AMPM = 1
        Military = 2
    End Enum

    ''' <summary>
    ''' The explicit numbers fix each event's value regardless of declaration order. They don't
    ''' follow the order in which Windows raises key events, which is KeyDown, then KeyPress, then
    ''' KeyUp.
    ''' </summary>
    Public Enum bsMaskedEvent
        KeyUp = 0
        KeyPress = 1
        KeyDown = 2
    End Enum
    ''' <summary>
    ''' Handled is 0, so a bsMaskedResult left at its default reports the event as handled.
    ''' </summary>
    Public Enum bsMaskedResult
        Handled = 0
        Unhandled = 1
    End Enum
    ''' <summary>
    ''' bsMaskedTextData is a value type, so passing it ByVal gives the callee a copy. Changes to
    ''' the copy reach the caller only if the method takes it ByRef or returns it.
    ''' </summary>
    Public Structure bsMaskedTextData
        ''' <summary>
        ''' CaretOffset defaults to 0 in a new instance, as do the two selection fields.
        ''' </summary>
        Public CaretOffset As Integer
        ''' <summary>
        ''' Text defaults to Nothing, not an empty string, so code reading a fresh instance must
        ''' allow for Nothing.
        ''' </summary>
        Public Text As String
        ''' <summary>
        ''' SelectionStart and SelectionLength together describe the selected span of Text. A length
        ''' of 0 means no characters are selected.
        ''' </summary>
        Public SelectionStart As Integer
        Public SelectionLength As Integer
    End Structure
End Namespace

Namespace wsMelveniaInfoCollect
    ''' <summary>
    ''' ConfigurationName is the name a client endpoint's contract setting in the configuration file
    ''' must match, so renaming it breaks the link between this interface and its endpoint settings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wsMelveniaInfoCollect.melveniaServiceSoap")> _
    Public Interface melveniaServiceSoap

        ''' <summary>
        ''' Action is the SOAP action header sent with each AddRecord call. ReplyAction "*" means
        ''' the reply is not matched against a specific action. The request and response travel as
        ''' the AddRecordRequest and AddRecordResponse types rather than as separate parameters.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddRecord", ReplyAction:="*")> _
        Function AddRecord(ByVal request As AddRecordRequest) As AddRecordResponse
    End Interface
End Namespace
