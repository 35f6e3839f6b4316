' Declares the rx client proxy, which inherits the SOAP-over-HTTP machinery of
' SoapHttpClientProtocol and is tied by WebServiceBindingAttribute to the binding named rxSoap.
' For each remote operation this part holds one private SendOrPostCallback field and one public
' Completed event that share the operation's name stem, so the two lists must change together when
' an operation is added, renamed or dropped. Because the class is Partial, every other declaration
' of rx in the same namespace and assembly sees these same fields and events. DebuggerStepThrough
' makes the debugger step over the class's members, and DesignerCategory("code") makes the IDE
' open the file as code. Option Strict Off lets this file use late binding and implicit narrowing
' conversions, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="rxSoap", [Namespace]:="http://mdtoolboxrx.com/")> _
    Partial Public Class rx
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field of this type holds a delegate taking a single Object state argument. That is
        ''' the shape SynchronizationContext.Post and AsyncOperation.PostOperationCompleted accept,
        ''' so a completion can be posted back to the context that started the call. These are
        ''' instance fields that start as Nothing, so two proxy instances never share a callback.
        ''' </summary>
        Private WebServiceTestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each field name matches a Completed event declared below, with OperationCompleted
        ''' replaced by Completed; for example GetDrugListDSOperationCompleted pairs with
        ''' GetDrugListDSCompleted. Keep the field list and the event list in step when adding,
        ''' renaming or removing an operation.
        ''' </summary>
        Private GetDrugListDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Spelled with the full word With, while the next field uses a lone w; the two belong to
        ''' different operations, and a reference must use the spelling of the one it means.
        ''' </summary>
        Private GetDrugListWithStateDeaCodesDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' VB identifiers ignore case, so GetDrugListWStateDeaPlusVoucherDSOperationCompleted names
        ''' this same field. Replacing the w with With would name a different member and fail to
        ''' compile.
        ''' </summary>
        Private GetDrugListwStateDeaPlusVoucherDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The DS and Obj paging lookups each have their own field and their own Completed event,
        ''' so a handler attached to one is not attached to the other.
        ''' </summary>
        Private GetDrugListWithPagingDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj counterpart of the paging field above. Code that moves a caller from the DS form to
        ''' the Obj form must also move its handler to GetDrugListWithPagingObjCompleted, or the
        ''' handler will not run.
        ''' </summary>
        Private GetDrugListWithPagingObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The five formulary display names, HTML, Arr, ArrDetail, SupplyHTML and SupplyArr, each
        ''' have their own field here and their own event. No two of them share a callback.
        ''' </summary>
        Private GetFormularyDetailDisplayHTMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Differs from the next field only by the trailing Detail. A search for this name also
        ''' matches that one, so edits made by text match need checking.
        ''' </summary>
        Private GetFormularyDetailDisplayArrOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetFormularyDetailDisplayArrDetailCompleted, not with the shorter Arr event
        ''' declared just before it.
        ''' </summary>
        Private GetFormularyDetailDisplayArrDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Supply forms repeat the HTML and Arr pattern above but are separate operations, each
        ''' tracked on its own.
        ''' </summary>
        Private GetFormularyDetailDisplaySupplyHTMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Ends in Arr with no Detail variant. Unlike the non-Supply group, there is only one array
        ''' form here.
        ''' </summary>
        Private GetFormularyDetailDisplaySupplyArrOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Coverage and copay lookups are two operations, each with its own field and its own
        ''' event.
        ''' </summary>
        Private GetFormularyCoverageInfoDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetFormularyCopayInfoDSCompleted. A handler on the coverage event above does
        ''' not see these completions.
        ''' </summary>
        Private GetFormularyCopayInfoDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Carries the Formulary prefix. The next field, GetDrugAltsDSOperationCompleted, is a
        ''' separate operation even though its name is a substring of this one.
        ''' </summary>
        Private GetFormularyDrugAltsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A text search for this name also matches GetFormularyDrugAltsDS and
        ''' GetDrugAltsPerDrugClassDS. Check each hit before a rename.
        ''' </summary>
        Private GetDrugAltsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Adds PerDrugClass to the GetDrugAltsDS stem and has its own event,
        ''' GetDrugAltsPerDrugClassDSCompleted.
        ''' </summary>
        Private GetDrugAltsPerDrugClassDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses the plural Classes, unlike the DrugClass wording in the field above.
        ''' </summary>
        Private GetDrugClassesDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Its event is GetDrugConditionsDSCompleted, which is a different event from
        ''' GetDrugConditionInterDSCompleted further down.
        ''' </summary>
        Private GetDrugConditionsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The warning names split three ways, Warnings, WarnPregLact and WarningLabels. Each keeps
        ''' a separate field.
        ''' </summary>
        Private GetDrugWarningsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses the shortened stem Warn, so its event is GetDrugWarnPregLactDSCompleted, not a name
        ''' built on Warnings.
        ''' </summary>
        Private GetDrugWarnPregLactDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Shares the Warning prefix with the Warnings field two lines up but belongs to its own
        ''' operation.
        ''' </summary>
        Private GetDrugWarningLabelsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' One of three leaflet names. ByProduct, no suffix and ByGeneric each have their own field
        ''' and event.
        ''' </summary>
        Private GetDrugPatLeafletURLByProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The plain form, with neither ByProduct nor ByGeneric. Its event is
        ''' GetDrugPatLeafletURLCompleted.
        ''' </summary>
        Private GetDrugPatLeafletURLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ByGeneric form. Subscribing to the plain or ByProduct event does not catch its
        ''' completions.
        ''' </summary>
        Private GetDrugPatLeafletURLByGenericOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The dosing names differ in Ref, Data and DataPer. This is the Ref one.
        ''' </summary>
        Private GetDrugDosingRefDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' First of the Inter names. Allergy, Condition, DrugDrug and Food interactions are four
        ''' separate operations with four separate events.
        ''' </summary>
        Private GetDrugAllergyInterDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Data form of the dosing lookups. DataPer follows two lines down as a separate operation.
        ''' </summary>
        Private GetDrugDosingDataDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Adds Per to the GetDrugDosingDataDS stem. Its event is GetDrugDosingDataPerDSCompleted.
        ''' </summary>
        Private GetDrugDosingDataPerDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Condition interaction field. It is not the GetDrugConditionsDS field declared
        ''' earlier.
        ''' </summary>
        Private GetDrugConditionInterDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Repeats Drug in the stem. Its event is GetDrugDrugInterDSCompleted.
        ''' </summary>
        Private GetDrugDrugInterDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Last of the four interaction fields, paired with GetDrugFoodInterDSCompleted.
        ''' </summary>
        Private GetDrugFoodInterDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Base DupTherClass name. The IdListby and GenListby fields below extend it as their own
        ''' operations.
        ''' </summary>
        Private GetDrugDupTherClassDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetDrugSideEffectsDSCompleted. This is the only side-effects name in the
        ''' class.
        ''' </summary>
        Private GetDrugSideEffectsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Written with a lowercase by. Because VB ignores case,
        ''' GetDrugIdListByDupTherClassDSOperationCompleted names the same field.
        ''' </summary>
        Private GetDrugIdListbyDupTherClassDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Differs from the field above only in Gen versus Id. Each has a separate event.
        ''' </summary>
        Private GetDrugGenListbyDupTherClassDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Vaccine packaging lookup, kept apart from the Drug packaging fields that follow.
        ''' </summary>
        Private GetVaccineNDCPackagingDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Plain packaging form. Summary and SummaryByUnqId follow as separate operations.
        ''' </summary>
        Private GetDrugNDCPackagingDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Summary form without the ByUnqId key. Its event is
        ''' GetDrugNDCPackagingSummaryDSCompleted.
        ''' </summary>
        Private GetDrugNDCPackagingSummaryDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses a capital By, while the DupTherClass names use by. Case does not matter to VB, but
        ''' keeping each name's existing spelling keeps searches consistent.
        ''' </summary>
        Private GetDrugNDCPackagingSummaryByUnqIdDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The shortest drug stem. GetDrugDS is a prefix of none of the other names, yet a search
        ''' for GetDrug matches dozens of them, so use the full field name when locating uses.
        ''' </summary>
        Private GetDrugDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetDrugInfoCSADSCompleted.
        ''' </summary>
        Private GetDrugInfoCSADSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ByNDC lookup, separate from the packaging fields above that also carry NDC.
        ''' </summary>
        Private GetDrugByNDCDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Plain form of the drug-and-formulary lookup. The Supply form follows as its own
        ''' operation.
        ''' </summary>
        Private GetDrugAndFormularyDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Supply variant, paired with GetDrugAndFormularySupplyDSCompleted.
        ''' </summary>
        Private GetDrugAndFormularySupplyDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The frequency, directions and quantity fields each pair with a single DS event of the
        ''' same stem.
        ''' </summary>
        Private GetFrequencyDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetDirectionsDSCompleted.
        ''' </summary>
        Private GetDirectionsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses the mixed-case stem QtyUofM. Its event is GetDrugQtyUofMDSCompleted.
        ''' </summary>
        Private GetDrugQtyUofMDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Has no DS or Obj suffix, so its event is simply ConvertDrugIdsCompleted.
        ''' </summary>
        Private ConvertDrugIdsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetAlertsAllDSCompleted. The message-alert fields further down are different
        ''' operations.
        ''' </summary>
        Private GetAlertsAllDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The pharmacy lookups come in DS, XML and Obj forms, and each form has its own field and
        ''' event. A subscriber must attach to the event of the form it actually calls.
        ''' </summary>
        Private GetPharmacyDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' XML form of the pharmacy lookup. Its event is GetPharmacyXMLCompleted.
        ''' </summary>
        Private GetPharmacyXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form of the base pharmacy lookup. The Geo, GeoWType and Detail Obj fields that
        ''' follow are different operations.
        ''' </summary>
        Private GetPharmacyObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Geo form. The next field adds WType to this stem and is tracked separately.
        ''' </summary>
        Private GetPharmacyGeoObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetPharmacyGeoWTypeObjCompleted.
        ''' </summary>
        Private GetPharmacyGeoWTypeObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Detail form of the pharmacy lookups. It has only an Obj variant.
        ''' </summary>
        Private GetPharmacyDetailObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' First allergy field. The DS, wPaging, Obj, RxNorm and Id names each have their own
        ''' event.
        ''' </summary>
        Private GetAllergyDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses a lone w with no DS or Obj suffix, so its event is GetAllergywPagingCompleted.
        ''' </summary>
        Private GetAllergywPagingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj counterpart of GetAllergyDS, with its own event.
        ''' </summary>
        Private GetAllergyObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetAllergyRxNormCompleted.
        ''' </summary>
        Private GetAllergyRxNormOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetAllergyIdCompleted. This is not the GetAllergiesForPatient pair further
        ''' down.
        ''' </summary>
        Private GetAllergyIdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' First condition field. The DS, Obj, SnoMedDS and SnoMedCode names are four separate
        ''' operations.
        ''' </summary>
        Private GetConditionDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form of the condition lookup.
        ''' </summary>
        Private GetConditionObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SnoMed lookup in DS form. The next field ends in Code instead and has its own event.
        ''' </summary>
        Private GetConditionSnoMedDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Has no DS or Obj suffix. Its event is GetConditionSnoMedCodeCompleted.
        ''' </summary>
        Private GetConditionSnoMedCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Plural Requests. The singular RequestDetail and RequestbyMsgId fields below are
        ''' different operations.
        ''' </summary>
        Private GetRefillRequestsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Adds All to the stem. Its DS and Obj forms follow as two separate fields.
        ''' </summary>
        Private GetRefillRequestsAllDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form of the All refill lookup.
        ''' </summary>
        Private GetRefillRequestsAllObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Count form, paired with GetRefillRequestsCountCompleted.
        ''' </summary>
        Private GetRefillRequestsCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Singular Request plus Detail, paired with GetRefillRequestDetailDSCompleted.
        ''' </summary>
        Private GetRefillRequestDetailDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lowercase by. VB resolves GetRefillRequestByMsgIdOperationCompleted to this same field.
        ''' </summary>
        Private GetRefillRequestbyMsgIdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetRefillResponseDenialCodesDSCompleted. This is the one Response field in
        ''' the refill group.
        ''' </summary>
        Private GetRefillResponseDenialCodesDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The eligibility operations are split between live and OnFile names, each with its own
        ''' field and event. Handling one does not cover the other.
        ''' </summary>
        Private GetPatientEligibilityDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' XML form of the live eligibility lookup. The OnFile XML form two fields down is a
        ''' different operation.
        ''' </summary>
        Private GetPatientEligibilityXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form. There is no OnFile Obj field to match it.
        ''' </summary>
        Private GetPatientEligibilityObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' OnFile DS form, paired with GetPatientEligibilityOnFileDSCompleted.
        ''' </summary>
        Private GetPatientEligibilityOnFileDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' OnFile XML form, the last of the five eligibility fields.
        ''' </summary>
        Private GetPatientEligibilityOnFileXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DS form of the history request. The Obj form follows with its own event.
        ''' </summary>
        Private GetPatientRxHistoryRequestDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetPatientRxHistoryRequestObjCompleted.
        ''' </summary>
        Private GetPatientRxHistoryRequestObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Base registration check. The PerId form below is a separate operation.
        ''' </summary>
        Private CheckPrescriberRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Adds PerId to the stem, paired with CheckPrescriberRegistrationPerIdCompleted.
        ''' </summary>
        Private CheckPrescriberRegistrationPerIdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with RegisterPrescriberCompleted.
        ''' </summary>
        Private RegisterPrescriberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Begins with a lowercase e. VB does not treat that as distinct from an uppercase E, so
        ''' ESendRefillReqResponseOperationCompleted names this same field.
        ''' </summary>
        Private eSendRefillReqResponseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Count form of the new-message alerts. The plain, XML and Obj forms follow.
        ''' </summary>
        Private GetNewMessageAlertsCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Has no format suffix. Its event is GetNewMessageAlertsCompleted, which is distinct from
        ''' the XML and Obj events.
        ''' </summary>
        Private GetNewMessageAlertsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' XML form, paired with GetNewMessageAlertsXMLCompleted.
        ''' </summary>
        Private GetNewMessageAlertsXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form, the last of the four new-message alert fields.
        ''' </summary>
        Private GetNewMessageAlertsObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The stem already ends in Complete, so by the naming rule its event is
        ''' UpdateErrorMessageAlertCompleteCompleted, with the word repeated.
        ''' </summary>
        Private UpdateErrorMessageAlertCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DS form of the error-alert lookup. The Count form follows.
        ''' </summary>
        Private GetErrorMessageAlertsDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetErrorMessageAlertsCountCompleted.
        ''' </summary>
        Private GetErrorMessageAlertsCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Joins Get and eSend, so the stem reads GeteSend. The Refill variant follows as its own
        ''' field.
        ''' </summary>
        Private GeteSendMessageStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GeteSendRefillMessageStatusCompleted.
        ''' </summary>
        Private GeteSendRefillMessageStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' eSendNewRx and eSendNewRxWSpv are separate operations whose names differ only by the
        ''' WSpv suffix. Check which one a change is meant to touch.
        ''' </summary>
        Private eSendNewRxOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with eSendNewRxWSpvCompleted. A handler on eSendNewRxCompleted does not run for
        ''' this operation.
        ''' </summary>
        Private eSendNewRxWSpvOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with eSendCancelRxCompleted.
        ''' </summary>
        Private eSendCancelRxOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with UpdatePrintedCompleted.
        ''' </summary>
        Private UpdatePrintedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with UpdateDataForScreensCompleted.
        ''' </summary>
        Private UpdateDataForScreensOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Has no format suffix, unlike its XML and Obj siblings. Its event is
        ''' GetPrescriptionsForPatientCompleted.
        ''' </summary>
        Private GetPrescriptionsForPatientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' XML form, paired with GetPrescriptionsForPatientXMLCompleted.
        ''' </summary>
        Private GetPrescriptionsForPatientXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form, the third of the three patient-prescription fields.
        ''' </summary>
        Private GetPrescriptionsForPatientObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetPatientPharmFavsCompleted.
        ''' </summary>
        Private GetPatientPharmFavsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Has no DS suffix, while the matching condition field below carries one. Use each name as
        ''' written.
        ''' </summary>
        Private GetAllergiesForPatientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form of the patient allergy lookup.
        ''' </summary>
        Private GetAllergiesForPatientObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Carries DS, unlike the patient allergy field above. Its event is
        ''' GetConditionsForPatientDSCompleted.
        ''' </summary>
        Private GetConditionsForPatientDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetConditionsForPatientObjCompleted.
        ''' </summary>
        Private GetConditionsForPatientObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Ends in Str. Its event is GetPrescriberAllowedSuffixStrCompleted.
        ''' </summary>
        Private GetPrescriberAllowedSuffixStrOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetPrescriptionsByPrescriberCompleted.
        ''' </summary>
        Private GetPrescriptionsByPrescriberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetRxPendingSummaryCompleted.
        ''' </summary>
        Private GetRxPendingSummaryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetPrescriptionRouteHistoryCompleted.
        ''' </summary>
        Private GetPrescriptionRouteHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with GetMUDataCompleted.
        ''' </summary>
        Private GetMUDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with UpdateDataPatientVitalsCompleted.
        ''' </summary>
        Private UpdateDataPatientVitalsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Favs form. The FavRetIds form follows as a separate operation.
        ''' </summary>
        Private UpdatePrescriberFavsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with UpdatePrescriberFavRetIdsCompleted.
        ''' </summary>
        Private UpdatePrescriberFavRetIdsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' First of the HIE fields. Organization and Provider registration each have their own
        ''' field and event.
        ''' </summary>
        Private HIERegisterOrganizationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with HIERegisterProviderCompleted.
        ''' </summary>
        Private HIERegisterProviderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DS form of the directory lookup. The Obj form follows.
        ''' </summary>
        Private HIEGetDirectoryDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Paired with HIEGetDirectoryObjCompleted.
        ''' </summary>
        Private HIEGetDirectoryObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DS form of the message lookup. The Obj and UTCObj forms come after the status update
        ''' field, but declaration order has no effect on behavior.
        ''' </summary>
        Private HIEGetMessagesDSOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Sits between the message lookup fields but pairs only with HIEUpdateMsgStatusCompleted.
        ''' </summary>
        Private HIEUpdateMsgStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Obj form. The UTCObj form below is a separate operation with its own event.
        ''' </summary>
        Private HIEGetMessagesObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Adds UTC before Obj, paired with HIEGetMessagesUTCObjCompleted.
        ''' </summary>
        Private HIEGetMessagesUTCObjOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Singular Message plus Detail, distinct from the plural Messages fields above.
        ''' </summary>
        Private HIEGetMessageDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Joins HIE and eSend, so the stem reads HIEeSend. The field is Private, so only code
        ''' inside rx can reach it, not subclasses. RaiseEvent on its paired event with no handlers
        ''' attached does nothing.
        ''' </summary>
        Private HIEeSendMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like any Boolean field, this starts as False on every new instance. Because it is per
        ''' instance, setting it on one client leaves every other client at False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Event WebServiceTestCompleted As WebServiceTestCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugListDSCompleted As GetDrugListDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugListWithStateDeaCodesDSCompleted As GetDrugListWithStateDeaCodesDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugListwStateDeaPlusVoucherDSCompleted As GetDrugListwStateDeaPlusVoucherDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugListWithPagingDSCompleted As GetDrugListWithPagingDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugListWithPagingObjCompleted As GetDrugListWithPagingObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyDetailDisplayHTMLCompleted As GetFormularyDetailDisplayHTMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyDetailDisplayArrCompleted As GetFormularyDetailDisplayArrCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyDetailDisplayArrDetailCompleted As GetFormularyDetailDisplayArrDetailCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyDetailDisplaySupplyHTMLCompleted As GetFormularyDetailDisplaySupplyHTMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyDetailDisplaySupplyArrCompleted As GetFormularyDetailDisplaySupplyArrCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyCoverageInfoDSCompleted As GetFormularyCoverageInfoDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyCopayInfoDSCompleted As GetFormularyCopayInfoDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFormularyDrugAltsDSCompleted As GetFormularyDrugAltsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugAltsDSCompleted As GetDrugAltsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugAltsPerDrugClassDSCompleted As GetDrugAltsPerDrugClassDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugClassesDSCompleted As GetDrugClassesDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugConditionsDSCompleted As GetDrugConditionsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugWarningsDSCompleted As GetDrugWarningsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugWarnPregLactDSCompleted As GetDrugWarnPregLactDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugWarningLabelsDSCompleted As GetDrugWarningLabelsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugPatLeafletURLByProductCompleted As GetDrugPatLeafletURLByProductCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugPatLeafletURLCompleted As GetDrugPatLeafletURLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugPatLeafletURLByGenericCompleted As GetDrugPatLeafletURLByGenericCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugDosingRefDSCompleted As GetDrugDosingRefDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugAllergyInterDSCompleted As GetDrugAllergyInterDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugDosingDataDSCompleted As GetDrugDosingDataDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugDosingDataPerDSCompleted As GetDrugDosingDataPerDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugConditionInterDSCompleted As GetDrugConditionInterDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugDrugInterDSCompleted As GetDrugDrugInterDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugFoodInterDSCompleted As GetDrugFoodInterDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugDupTherClassDSCompleted As GetDrugDupTherClassDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugSideEffectsDSCompleted As GetDrugSideEffectsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugIdListbyDupTherClassDSCompleted As GetDrugIdListbyDupTherClassDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugGenListbyDupTherClassDSCompleted As GetDrugGenListbyDupTherClassDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetVaccineNDCPackagingDSCompleted As GetVaccineNDCPackagingDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugNDCPackagingDSCompleted As GetDrugNDCPackagingDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugNDCPackagingSummaryDSCompleted As GetDrugNDCPackagingSummaryDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugNDCPackagingSummaryByUnqIdDSCompleted As GetDrugNDCPackagingSummaryByUnqIdDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugDSCompleted As GetDrugDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugInfoCSADSCompleted As GetDrugInfoCSADSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugByNDCDSCompleted As GetDrugByNDCDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugAndFormularyDSCompleted As GetDrugAndFormularyDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugAndFormularySupplyDSCompleted As GetDrugAndFormularySupplyDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFrequencyDSCompleted As GetFrequencyDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDirectionsDSCompleted As GetDirectionsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDrugQtyUofMDSCompleted As GetDrugQtyUofMDSCompletedEventHandler
        
        '''<remarks/>
        Public Event ConvertDrugIdsCompleted As ConvertDrugIdsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAlertsAllDSCompleted As GetAlertsAllDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPharmacyDSCompleted As GetPharmacyDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPharmacyXMLCompleted As GetPharmacyXMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPharmacyObjCompleted As GetPharmacyObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPharmacyGeoObjCompleted As GetPharmacyGeoObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPharmacyGeoWTypeObjCompleted As GetPharmacyGeoWTypeObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPharmacyDetailObjCompleted As GetPharmacyDetailObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergyDSCompleted As GetAllergyDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergywPagingCompleted As GetAllergywPagingCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergyObjCompleted As GetAllergyObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergyRxNormCompleted As GetAllergyRxNormCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergyIdCompleted As GetAllergyIdCompletedEventHandler
        
        '''<remarks/>
        Public Event GetConditionDSCompleted As GetConditionDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetConditionObjCompleted As GetConditionObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetConditionSnoMedDSCompleted As GetConditionSnoMedDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetConditionSnoMedCodeCompleted As GetConditionSnoMedCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillRequestsDSCompleted As GetRefillRequestsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillRequestsAllDSCompleted As GetRefillRequestsAllDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillRequestsAllObjCompleted As GetRefillRequestsAllObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillRequestsCountCompleted As GetRefillRequestsCountCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillRequestDetailDSCompleted As GetRefillRequestDetailDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillRequestbyMsgIdCompleted As GetRefillRequestbyMsgIdCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRefillResponseDenialCodesDSCompleted As GetRefillResponseDenialCodesDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientEligibilityDSCompleted As GetPatientEligibilityDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientEligibilityXMLCompleted As GetPatientEligibilityXMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientEligibilityObjCompleted As GetPatientEligibilityObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientEligibilityOnFileDSCompleted As GetPatientEligibilityOnFileDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientEligibilityOnFileXMLCompleted As GetPatientEligibilityOnFileXMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientRxHistoryRequestDSCompleted As GetPatientRxHistoryRequestDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientRxHistoryRequestObjCompleted As GetPatientRxHistoryRequestObjCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckPrescriberRegistrationCompleted As CheckPrescriberRegistrationCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckPrescriberRegistrationPerIdCompleted As CheckPrescriberRegistrationPerIdCompletedEventHandler
        
        '''<remarks/>
        Public Event RegisterPrescriberCompleted As RegisterPrescriberCompletedEventHandler
        
        '''<remarks/>
        Public Event eSendRefillReqResponseCompleted As eSendRefillReqResponseCompletedEventHandler
        
        '''<remarks/>
        Public Event GetNewMessageAlertsCountCompleted As GetNewMessageAlertsCountCompletedEventHandler
        
        '''<remarks/>
        Public Event GetNewMessageAlertsCompleted As GetNewMessageAlertsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetNewMessageAlertsXMLCompleted As GetNewMessageAlertsXMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetNewMessageAlertsObjCompleted As GetNewMessageAlertsObjCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateErrorMessageAlertCompleteCompleted As UpdateErrorMessageAlertCompleteCompletedEventHandler
        
        '''<remarks/>
        Public Event GetErrorMessageAlertsDSCompleted As GetErrorMessageAlertsDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetErrorMessageAlertsCountCompleted As GetErrorMessageAlertsCountCompletedEventHandler
        
        '''<remarks/>
        Public Event GeteSendMessageStatusCompleted As GeteSendMessageStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event GeteSendRefillMessageStatusCompleted As GeteSendRefillMessageStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event eSendNewRxCompleted As eSendNewRxCompletedEventHandler
        
        '''<remarks/>
        Public Event eSendNewRxWSpvCompleted As eSendNewRxWSpvCompletedEventHandler
        
        '''<remarks/>
        Public Event eSendCancelRxCompleted As eSendCancelRxCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdatePrintedCompleted As UpdatePrintedCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateDataForScreensCompleted As UpdateDataForScreensCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPrescriptionsForPatientCompleted As GetPrescriptionsForPatientCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPrescriptionsForPatientXMLCompleted As GetPrescriptionsForPatientXMLCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPrescriptionsForPatientObjCompleted As GetPrescriptionsForPatientObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPatientPharmFavsCompleted As GetPatientPharmFavsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergiesForPatientCompleted As GetAllergiesForPatientCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllergiesForPatientObjCompleted As GetAllergiesForPatientObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetConditionsForPatientDSCompleted As GetConditionsForPatientDSCompletedEventHandler
        
        '''<remarks/>
        Public Event GetConditionsForPatientObjCompleted As GetConditionsForPatientObjCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPrescriberAllowedSuffixStrCompleted As GetPrescriberAllowedSuffixStrCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPrescriptionsByPrescriberCompleted As GetPrescriptionsByPrescriberCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRxPendingSummaryCompleted As GetRxPendingSummaryCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPrescriptionRouteHistoryCompleted As GetPrescriptionRouteHistoryCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMUDataCompleted As GetMUDataCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateDataPatientVitalsCompleted As UpdateDataPatientVitalsCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdatePrescriberFavsCompleted As UpdatePrescriberFavsCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdatePrescriberFavRetIdsCompleted As UpdatePrescriberFavRetIdsCompletedEventHandler
        
        '''<remarks/>
        Public Event HIERegisterOrganizationCompleted As HIERegisterOrganizationCompletedEventHandler
        
        '''<remarks/>
        Public Event HIERegisterProviderCompleted As HIERegisterProviderCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEGetDirectoryDSCompleted As HIEGetDirectoryDSCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEGetDirectoryObjCompleted As HIEGetDirectoryObjCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEGetMessagesDSCompleted As HIEGetMessagesDSCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEUpdateMsgStatusCompleted As HIEUpdateMsgStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEGetMessagesObjCompleted As HIEGetMessagesObjCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEGetMessagesUTCObjCompleted As HIEGetMessagesUTCObjCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEGetMessageDetailCompleted As HIEGetMessageDetailCompletedEventHandler
        
        '''<remarks/>
        Public Event HIEeSendMessageCompleted As HIEeSendMessageCompletedEventHandler
        
    End Class
    
End Namespace
