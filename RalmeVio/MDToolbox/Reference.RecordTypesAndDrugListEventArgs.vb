' Defines the data shapes that one web-service client exchanges with its service, plus the
' argument objects that report finished asynchronous calls. Eight record classes are plain
' property bags. Each public property reads and writes one private field, and XmlSerializer maps
' those properties to elements in a single XML namespace when requests are written and responses
' are read. Four completion-argument classes take an object array from their creator in the same
' assembly and expose its slots, by fixed position, as typed read-only properties. Every such
' property first runs the base class's error and cancellation check, so results can only be read
' after a call that neither failed nor was cancelled.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox

    ''' <summary>
    ''' Every record class here carries this attribute set. Serializable lets runtime serializers
    ''' copy its private fields, DebuggerStepThrough has the debugger skip its accessors,
    ''' DesignerCategory("code") keeps a designer from opening it, and XmlType puts its elements in
    ''' the service's namespace. On deserialization, elements from any other namespace are not bound
    ''' to these properties, so the namespace text must match what the service sends.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class SurescriptsServices
        Inherits Object

        ''' <summary>
        ''' Each of the five flags is a non-nullable Boolean that starts False. There is no matching
        ''' Specified member, so XmlSerializer writes all five every time. An instance with only
        ''' NewRx set to True is sent with NewRx true and RefillReq, EPCS, Cancel and Fill false,
        ''' and a receiver cannot tell false from never assigned. On reading, a flag whose element
        ''' is absent stays False.
        ''' </summary>
        Private newRxField As Boolean

        Private refillReqField As Boolean

        Private ePCSField As Boolean

        Private cancelField As Boolean

        Private fillField As Boolean

        ''' <summary>
        ''' XmlSerializer writes elements in the order the properties are declared. Moving a
        ''' property in any class here therefore changes the element sequence sent to the service,
        ''' not just the source layout.
        ''' </summary>
        Public Property NewRx() As Boolean
            Get
                Return Me.newRxField
            End Get
            Set
                ' Setters store the value unchecked and getters return exactly what was stored. No
                ' record class in this set validates or trims its input.
                Me.newRxField = value
            End Set
        End Property

        Public Property RefillReq() As Boolean
            Get
                Return Me.refillReqField
            End Get
            Set
                Me.refillReqField = value
            End Set
        End Property

        Public Property EPCS() As Boolean
            Get
                Return Me.ePCSField
            End Get
            Set
                Me.ePCSField = value
            End Set
        End Property

        Public Property Cancel() As Boolean
            Get
                Return Me.cancelField
            End Get
            Set
                Me.cancelField = value
            End Set
        End Property

        Public Property Fill() As Boolean
            Get
                Return Me.fillField
            End Get
            Set
                Me.fillField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class HistoryQuery
        Inherits Object

        ''' <summary>
        ''' Every field in this class is a String, including the fill date, days supply and
        ''' quantities, so nothing here parses or range-checks them. A LastFillDate of any text is
        ''' kept and serialized verbatim. A field left Nothing is omitted from the XML rather than
        ''' written empty.
        ''' </summary>
        Private sourceField As String

        Private prescriberField As String

        Private prescriberDetailField As String

        Private pharmacyField As String

        Private pharmacyDetailField As String

        Private lastFillDateField As String

        Private drugDescriptionField As String

        Private directionsField As String

        Private daysSupplyField As String

        Private dispQtyField As String

        Private dispQtyUnitField As String

        Private nDCField As String

        Private noteField As String

        Private mappedDrugIdField As String

        Private mappedRxNormField As String

        ''' <summary>
        ''' An empty string and Nothing differ on the wire. Setting Source to "" yields an empty
        ''' Source element, while Nothing yields no element at all, which the reader turns back into
        ''' Nothing.
        ''' </summary>
        Public Property Source() As String
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property

        Public Property Prescriber() As String
            Get
                Return Me.prescriberField
            End Get
            Set
                Me.prescriberField = value
            End Set
        End Property

        Public Property PrescriberDetail() As String
            Get
                Return Me.prescriberDetailField
            End Get
            Set
                Me.prescriberDetailField = value
            End Set
        End Property

        Public Property Pharmacy() As String
            Get
                Return Me.pharmacyField
            End Get
            Set
                Me.pharmacyField = value
            End Set
        End Property

        Public Property PharmacyDetail() As String
            Get
                Return Me.pharmacyDetailField
            End Get
            Set
                Me.pharmacyDetailField = value
            End Set
        End Property

        Public Property LastFillDate() As String
            Get
                Return Me.lastFillDateField
            End Get
            Set
                Me.lastFillDateField = value
            End Set
        End Property

        Public Property DrugDescription() As String
            Get
                Return Me.drugDescriptionField
            End Get
            Set
                Me.drugDescriptionField = value
            End Set
        End Property

        Public Property Directions() As String
            Get
                Return Me.directionsField
            End Get
            Set
                Me.directionsField = value
            End Set
        End Property

        ''' <summary>
        ''' DaysSupply, like DispQty below, is text. Values such as "30" and "" are accepted alike,
        ''' and any arithmetic needs an explicit conversion by the caller.
        ''' </summary>
        Public Property DaysSupply() As String
            Get
                Return Me.daysSupplyField
            End Get
            Set
                Me.daysSupplyField = value
            End Set
        End Property

        Public Property DispQty() As String
            Get
                Return Me.dispQtyField
            End Get
            Set
                Me.dispQtyField = value
            End Set
        End Property

        Public Property DispQtyUnit() As String
            Get
                Return Me.dispQtyUnitField
            End Get
            Set
                Me.dispQtyUnitField = value
            End Set
        End Property

        ''' <summary>
        ''' NDC is held as text, so any leading zeros survive a round trip; converting it to a
        ''' numeric type would drop them.
        ''' </summary>
        Public Property NDC() As String
            Get
                Return Me.nDCField
            End Get
            Set
                Me.nDCField = value
            End Set
        End Property

        Public Property Note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property

        ''' <summary>
        ''' MappedDrugId is a String, unlike the Integer DrugId on DrugAlt and like the String ID on
        ''' Drug. Matching it against DrugAlt needs a conversion, while matching it against Drug
        ''' compares text.
        ''' </summary>
        Public Property MappedDrugId() As String
            Get
                Return Me.mappedDrugIdField
            End Get
            Set
                Me.mappedDrugIdField = value
            End Set
        End Property

        Public Property MappedRxNorm() As String
            Get
                Return Me.mappedRxNormField
            End Get
            Set
                Me.mappedRxNormField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class PatientEligibility
        Inherits Object

        ''' <summary>
        ''' Only PatientEligId and PatientDataDiff are Integers here. Both start at 0 and are always
        ''' serialized, so an unassigned id goes out as 0. The remaining fields are Strings that
        ''' stay Nothing, and are omitted, until assigned.
        ''' </summary>
        Private patientEligIdField As Integer

        ''' <summary>
        ''' EligCheckDate is a String, not a Date, so its format is whatever the sender used. By
        ''' contrast, the Date-typed fields on RefillRequestRecord and ConditionRecord are formatted
        ''' by XmlSerializer as XML dateTime values.
        ''' </summary>
        Private eligCheckDateField As String

        Private payerIdField As String

        Private pBMSourceField As String

        Private pBMUniqueMemberIdField As String

        Private patientDataField As String

        Private patientDataDiffField As Integer

        Private cardHolderIdField As String

        ''' <summary>
        ''' The Active fields are Strings rather than Booleans like the flags in the first class.
        ''' Values are kept as the service's text, and any yes/no reading of them is left to
        ''' callers.
        ''' </summary>
        Private activeCoverageField As String

        Private activeMailOrderField As String

        Private activeRetailField As String

        Private activeLTCField As String

        Private activeSpecialtyField As String

        Private planCoverageDescField As String

        Private cardHolderNameField As String

        Private planIdField As String

        Private groupNumberField As String

        Private groupNameField As String

        Private alternateListIdField As String

        Private coverageListIdField As String

        Private drugFormularyIdField As String

        Private insPolicyCopayIdField As String

        Private planNetworkIdBinField As String

        Private planNetworkIdPcnField As String

        Public Property PatientEligId() As Integer
            Get
                Return Me.patientEligIdField
            End Get
            Set
                Me.patientEligIdField = value
            End Set
        End Property

        Public Property EligCheckDate() As String
            Get
                Return Me.eligCheckDateField
            End Get
            Set
                Me.eligCheckDateField = value
            End Set
        End Property

        Public Property PayerId() As String
            Get
                Return Me.payerIdField
            End Get
            Set
                Me.payerIdField = value
            End Set
        End Property

        Public Property PBMSource() As String
            Get
                Return Me.pBMSourceField
            End Get
            Set
                Me.pBMSourceField = value
            End Set
        End Property

        Public Property PBMUniqueMemberId() As String
            Get
                Return Me.pBMUniqueMemberIdField
            End Get
            Set
                Me.pBMUniqueMemberIdField = value
            End Set
        End Property

        Public Property PatientData() As String
            Get
                Return Me.patientDataField
            End Get
            Set
                Me.patientDataField = value
            End Set
        End Property

        ''' <summary>
        ''' No range check is applied here. Any Integer, including negatives, is stored and written
        ''' as given, and an absent element leaves it at 0.
        ''' </summary>
        Public Property PatientDataDiff() As Integer
            Get
                Return Me.patientDataDiffField
            End Get
            Set
                Me.patientDataDiffField = value
            End Set
        End Property

        Public Property CardHolderId() As String
            Get
                Return Me.cardHolderIdField
            End Get
            Set
                Me.cardHolderIdField = value
            End Set
        End Property

        Public Property ActiveCoverage() As String
            Get
                Return Me.activeCoverageField
            End Get
            Set
                Me.activeCoverageField = value
            End Set
        End Property

        Public Property ActiveMailOrder() As String
            Get
                Return Me.activeMailOrderField
            End Get
            Set
                Me.activeMailOrderField = value
            End Set
        End Property

        Public Property ActiveRetail() As String
            Get
                Return Me.activeRetailField
            End Get
            Set
                Me.activeRetailField = value
            End Set
        End Property

        Public Property ActiveLTC() As String
            Get
                Return Me.activeLTCField
            End Get
            Set
                Me.activeLTCField = value
            End Set
        End Property

        Public Property ActiveSpecialty() As String
            Get
                Return Me.activeSpecialtyField
            End Get
            Set
                Me.activeSpecialtyField = value
            End Set
        End Property

        Public Property PlanCoverageDesc() As String
            Get
                Return Me.planCoverageDescField
            End Get
            Set
                Me.planCoverageDescField = value
            End Set
        End Property

        Public Property CardHolderName() As String
            Get
                Return Me.cardHolderNameField
            End Get
            Set
                Me.cardHolderNameField = value
            End Set
        End Property

        Public Property PlanId() As String
            Get
                Return Me.planIdField
            End Get
            Set
                Me.planIdField = value
            End Set
        End Property

        Public Property GroupNumber() As String
            Get
                Return Me.groupNumberField
            End Get
            Set
                Me.groupNumberField = value
            End Set
        End Property

        Public Property GroupName() As String
            Get
                Return Me.groupNameField
            End Get
            Set
                Me.groupNameField = value
            End Set
        End Property

        Public Property AlternateListId() As String
            Get
                Return Me.alternateListIdField
            End Get
            Set
                Me.alternateListIdField = value
            End Set
        End Property

        Public Property CoverageListId() As String
            Get
                Return Me.coverageListIdField
            End Get
            Set
                Me.coverageListIdField = value
            End Set
        End Property

        Public Property DrugFormularyId() As String
            Get
                Return Me.drugFormularyIdField
            End Get
            Set
                Me.drugFormularyIdField = value
            End Set
        End Property

        Public Property InsPolicyCopayId() As String
            Get
                Return Me.insPolicyCopayIdField
            End Get
            Set
                Me.insPolicyCopayIdField = value
            End Set
        End Property

        Public Property PlanNetworkIdBin() As String
            Get
                Return Me.planNetworkIdBinField
            End Get
            Set
                Me.planNetworkIdBinField = value
            End Set
        End Property

        Public Property PlanNetworkIdPcn() As String
            Get
                Return Me.planNetworkIdPcnField
            End Get
            Set
                Me.planNetworkIdPcnField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class RefillRequestRecord
        Inherits Object

        ''' <summary>
        ''' In this record, RefillReqId, NumRefillsApproved, RefilledRxId and NewRxId are Integers
        ''' starting at 0. RefillRequestDate and RefillResponseDate are Dates starting at
        ''' Date.MinValue. All six are always serialized, whether set or not, while the String
        ''' fields are omitted while Nothing.
        ''' </summary>
        Private refillReqIdField As Integer

        ''' <summary>
        ''' PatientLastReq and PatientFirstReq are stored separately from PatientLast and
        ''' PatientFirst further down. Nothing in this class copies or compares one pair with the
        ''' other, so each pair holds only what was assigned to it.
        ''' </summary>
        Private patientLastReqField As String

        Private patientFirstReqField As String

        Private drugField As String

        Private directionsField As String

        ''' <summary>
        ''' Written as an XML dateTime whose text depends on the value's Kind. A Local value is
        ''' written with the machine's UTC offset, a Utc value with a Z suffix, and an Unspecified
        ''' value with no offset.
        ''' </summary>
        Private refillRequestDateField As Date

        Private pharmacyNCPDPField As String

        Private pharmacyField As String

        Private providerIdField As String

        Private providerNameField As String

        ''' <summary>
        ''' Because this Date is always written, a record with no response yet still carries
        ''' RefillResponseDate equal to Date.MinValue unless a caller sets it. The class keeps no
        ''' separate flag, so code that must detect a missing response has to test for MinValue.
        ''' </summary>
        Private refillResponseDateField As Date

        Private patientIdField As String

        Private patientLastField As String

        Private patientFirstField As String

        Private refillResponseField As String

        ''' <summary>
        ''' No range is enforced. 0 is both the starting value and a value a caller may assign, so
        ''' the two cannot be told apart, and negative numbers are stored unchanged.
        ''' </summary>
        Private numRefillsApprovedField As Integer

        Private refillResponseNoteField As String

        Private refilledRxIdField As Integer

        ''' <summary>
        ''' RefilledRxId and NewRxId are independent Integers. Both can be 0, both nonzero, or
        ''' either one set alone, since nothing here links them.
        ''' </summary>
        Private newRxIdField As Integer

        Public Property RefillReqId() As Integer
            Get
                Return Me.refillReqIdField
            End Get
            Set
                Me.refillReqIdField = value
            End Set
        End Property

        Public Property PatientLastReq() As String
            Get
                Return Me.patientLastReqField
            End Get
            Set
                Me.patientLastReqField = value
            End Set
        End Property

        Public Property PatientFirstReq() As String
            Get
                Return Me.patientFirstReqField
            End Get
            Set
                Me.patientFirstReqField = value
            End Set
        End Property

        Public Property Drug() As String
            Get
                Return Me.drugField
            End Get
            Set
                Me.drugField = value
            End Set
        End Property

        Public Property Directions() As String
            Get
                Return Me.directionsField
            End Get
            Set
                Me.directionsField = value
            End Set
        End Property

        Public Property RefillRequestDate() As Date
            Get
                Return Me.refillRequestDateField
            End Get
            Set
                Me.refillRequestDateField = value
            End Set
        End Property

        Public Property PharmacyNCPDP() As String
            Get
                Return Me.pharmacyNCPDPField
            End Get
            Set
                Me.pharmacyNCPDPField = value
            End Set
        End Property

        Public Property Pharmacy() As String
            Get
                Return Me.pharmacyField
            End Get
            Set
                Me.pharmacyField = value
            End Set
        End Property

        Public Property ProviderId() As String
            Get
                Return Me.providerIdField
            End Get
            Set
                Me.providerIdField = value
            End Set
        End Property

        Public Property ProviderName() As String
            Get
                Return Me.providerNameField
            End Get
            Set
                Me.providerNameField = value
            End Set
        End Property

        Public Property RefillResponseDate() As Date
            Get
                Return Me.refillResponseDateField
            End Get
            Set
                Me.refillResponseDateField = value
            End Set
        End Property

        Public Property PatientId() As String
            Get
                Return Me.patientIdField
            End Get
            Set
                Me.patientIdField = value
            End Set
        End Property

        Public Property PatientLast() As String
            Get
                Return Me.patientLastField
            End Get
            Set
                Me.patientLastField = value
            End Set
        End Property

        Public Property PatientFirst() As String
            Get
                Return Me.patientFirstField
            End Get
            Set
                Me.patientFirstField = value
            End Set
        End Property

        Public Property RefillResponse() As String
            Get
                Return Me.refillResponseField
            End Get
            Set
                Me.refillResponseField = value
            End Set
        End Property

        Public Property NumRefillsApproved() As Integer
            Get
                Return Me.numRefillsApprovedField
            End Get
            Set
                Me.numRefillsApprovedField = value
            End Set
        End Property

        Public Property RefillResponseNote() As String
            Get
                Return Me.refillResponseNoteField
            End Get
            Set
                Me.refillResponseNoteField = value
            End Set
        End Property

        Public Property RefilledRxId() As Integer
            Get
                Return Me.refilledRxIdField
            End Get
            Set
                Me.refilledRxIdField = value
            End Set
        End Property

        Public Property NewRxId() As Integer
            Get
                Return Me.newRxIdField
            End Get
            Set
                Me.newRxIdField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class ConditionRecord
        Inherits Object

        ''' <summary>
        ''' ConditionId starts at 0 and ConditionDate at Date.MinValue, and both are always
        ''' serialized. ConditionName and ICD9Code are Strings omitted while Nothing. ICD9Code is
        ''' text, so a code written as "12.30" keeps its trailing zero.
        ''' </summary>
        Private conditionNameField As String

        Private conditionIdField As Integer

        Private iCD9CodeField As String

        Private conditionDateField As Date

        Public Property ConditionName() As String
            Get
                Return Me.conditionNameField
            End Get
            Set
                Me.conditionNameField = value
            End Set
        End Property

        Public Property ConditionId() As Integer
            Get
                Return Me.conditionIdField
            End Get
            Set
                Me.conditionIdField = value
            End Set
        End Property

        Public Property ICD9Code() As String
            Get
                Return Me.iCD9CodeField
            End Get
            Set
                Me.iCD9CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' ConditionDate is written with the same Kind-dependent dateTime text described for
        ''' RefillRequestDate.
        ''' </summary>
        Public Property ConditionDate() As Date
            Get
                Return Me.conditionDateField
            End Get
            Set
                Me.conditionDateField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class AllergyRecord
        Inherits Object

        ''' <summary>
        ''' AllergyId and SeverityLevel are Integers with no range check. Any value, including 0 for
        ''' an unset level or a negative number, is stored and serialized as given, and an absent
        ''' element reads back as 0.
        ''' </summary>
        Private allergyNameField As String

        Private allergyIdField As Integer

        Private severityLevelField As Integer

        Private reactionField As String

        Public Property AllergyName() As String
            Get
                Return Me.allergyNameField
            End Get
            Set
                Me.allergyNameField = value
            End Set
        End Property

        Public Property AllergyId() As Integer
            Get
                Return Me.allergyIdField
            End Get
            Set
                Me.allergyIdField = value
            End Set
        End Property

        Public Property SeverityLevel() As Integer
            Get
                Return Me.severityLevelField
            End Get
            Set
                Me.severityLevelField = value
            End Set
        End Property

        Public Property Reaction() As String
            Get
                Return Me.reactionField
            End Get
            Set
                Me.reactionField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class DrugAlt
        Inherits Object

        ''' <summary>
        ''' DrugId here is an Integer while Drug.ID below is a String. A value moving between the
        ''' two classes needs a conversion, and a non-numeric ID such as "A12" cannot be held in
        ''' DrugAlt.
        ''' </summary>
        Private descriptionField As String

        Private drugIdField As Integer

        Private rxNormField As String

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property DrugId() As Integer
            Get
                Return Me.drugIdField
            End Get
            Set
                Me.drugIdField = value
            End Set
        End Property

        Public Property RxNorm() As String
            Get
                Return Me.rxNormField
            End Get
            Set
                Me.rxNormField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Class Drug
        Inherits Object

        ''' <summary>
        ''' All five fields of Drug are Strings. Numeric-looking identifiers keep their exact text,
        ''' and any field left Nothing is dropped from the serialized element.
        ''' </summary>
        Private idField As String

        Private genericIDField As String

        Private rxNormField As String

        Private nameField As String

        Private dEAClassField As String

        Public Property ID() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        Public Property GenericID() As String
            Get
                Return Me.genericIDField
            End Get
            Set
                Me.genericIDField = value
            End Set
        End Property

        Public Property RxNorm() As String
            Get
                Return Me.rxNormField
            End Get
            Set
                Me.rxNormField = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        ''' <summary>
        ''' DEAClass is free text; nothing checks it against any set of allowed values.
        ''' </summary>
        Public Property DEAClass() As String
            Get
                Return Me.dEAClassField
            End Get
            Set
                Me.dEAClassField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The completion-argument classes carry neither Serializable nor XmlType. They play no part in
    ''' the XML mapping and hold a finished call's outcome for its completion handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class WebServiceTestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The array is kept by reference as passed and never checked. Only slot 0 is read here. An
        ''' empty array makes Result throw IndexOutOfRangeException and a Nothing array throws
        ''' NullReferenceException, both after the error check has passed.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Declared Friend, so only code in the same assembly can create one. The exception,
        ''' cancelled and userState arguments go straight to AsyncCompletedEventArgs, which exposes
        ''' them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws before any slot is read: a TargetInvocationException wrapping Error when
                ' the call failed, otherwise an InvalidOperationException when it was cancelled.
                ' Handlers should test Error and Cancelled first, because reading Result in either
                ' case raises an exception instead of returning Nothing.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String converts rather than rejects. Nothing returns
                ' Nothing, a String returns itself, and a boxed Integer 5 would come back as "5".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugListDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Slots are positional: 0 holds the DataSet, 1 the status flag and 2 the message, and the
        ''' creator must fill them in that order. For an array {ds, flag, "done"}, Result returns
        ''' ds, StatusFlag returns flag and StatusMsg returns "done". With an array shorter than
        ''' three, the properties past its end throw IndexOutOfRangeException.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The array is stored by reference, so later changes to it by the creator show through
        ''' these properties.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Each property runs the check on its own. Any one of the three throws on a failed
                ' or cancelled call, even if the others were never read.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must hold a DataSet or Nothing; any other object throws
                ' InvalidCastException here.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is converted to Status. An array with fewer than two items throws
                ' IndexOutOfRangeException at this read, not at construction.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 follows the same String conversion as
                ' WebServiceTestCompletedEventArgs.Result: Nothing comes back as Nothing, and a
                ' non-string value is turned into its text.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugListWithStateDeaCodesDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same three-slot layout as GetDrugListDSCompletedEventArgs. Meaning comes only from the
        ''' index, so any change to the order in which the creator fills the array must be matched
        ''' by the index reads here.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Forwards error, cancellation and user state to the base class and keeps the array by
        ''' reference, unvalidated.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' The guard throws TargetInvocationException for a failed call or
                ' InvalidOperationException for a cancelled one before slot 0 is touched.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 must be a DataSet or Nothing; any other object throws
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is read by position and requires an array of at least two items.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 requires at least three items. With a two-item array, this read throws
                ' IndexOutOfRangeException while Result and StatusFlag still work.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Third class with the identical slot layout. Nothing shared enforces that layout, because
    ''' each class hard-codes indexes 0, 1 and 2 separately, so all three must be kept in step by
    ''' hand.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDrugListwStateDeaPlusVoucherDSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Stores the array unchecked. A Nothing array surfaces as NullReferenceException on the
        ''' first property read, not here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the DataSet from slot 0 only after the error and cancellation check
                ' succeeds.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property StatusFlag() As Status
            Get
                Me.RaiseExceptionIfNecessary
                ' The status value comes from slot 1, converted with CType after the same guard.
                Return CType(Me.results(1),Status)
            End Get
        End Property

        Public ReadOnly Property StatusMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The message text comes from slot 2. Like the other two getters, it throws rather
                ' than returning Nothing when the call failed or was cancelled.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class

End Namespace
