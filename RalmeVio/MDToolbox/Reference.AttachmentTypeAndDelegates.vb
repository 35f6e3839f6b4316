Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MDToolbox
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9221.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mdtoolboxrx.com/")>  _
    Public Enum AttachmentType
        
        '''<remarks/>
        CDA
        
        '''<remarks/>
        CCR
        
        '''<remarks/>
        PDF
        
        '''<remarks/>
        DOC
        
        '''<remarks/>
        PNG
        
        '''<remarks/>
        JPG
        
        '''<remarks/>
        TIF
        
        '''<remarks/>
        GIF
        
        '''<remarks/>
        TXT
        
        '''<remarks/>
        XLS
        
        '''<remarks/>
        HTML
        
        '''<remarks/>
        RTF
        
        '''<remarks/>
        XML
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub CheckPrescriberRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As CheckPrescriberRegistrationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub CheckPrescriberRegistrationPerIdCompletedEventHandler(ByVal sender As Object, ByVal e As CheckPrescriberRegistrationPerIdCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub ConvertDrugIdsCompletedEventHandler(ByVal sender As Object, ByVal e As ConvertDrugIdsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAlertsAllDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetAlertsAllDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergiesForPatientCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergiesForPatientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergiesForPatientObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergiesForPatientObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergyDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergyDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergyIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergyIdCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergyObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergyObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergyRxNormCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergyRxNormCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetAllergywPagingCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllergywPagingCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetConditionDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetConditionDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetConditionObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetConditionObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetConditionSnoMedCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetConditionSnoMedCodeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetConditionSnoMedDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetConditionSnoMedDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetConditionsForPatientDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetConditionsForPatientDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetConditionsForPatientObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetConditionsForPatientObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDirectionsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDirectionsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugAllergyInterDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugAllergyInterDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugAltsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugAltsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugAltsPerDrugClassDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugAltsPerDrugClassDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugAndFormularyDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugAndFormularyDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugAndFormularySupplyDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugAndFormularySupplyDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugByNDCDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugByNDCDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugClassesDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugClassesDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugConditionInterDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugConditionInterDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugConditionsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugConditionsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugDosingDataDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugDosingDataDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugDosingDataPerDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugDosingDataPerDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugDosingRefDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugDosingRefDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugDrugInterDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugDrugInterDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugDupTherClassDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugDupTherClassDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugFoodInterDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugFoodInterDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugGenListbyDupTherClassDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugGenListbyDupTherClassDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugIdListbyDupTherClassDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugIdListbyDupTherClassDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugInfoCSADSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugInfoCSADSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugListDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugListDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugListWithPagingDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugListWithPagingDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugListWithPagingObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugListWithPagingObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugListWithStateDeaCodesDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugListWithStateDeaCodesDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugListwStateDeaPlusVoucherDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugListwStateDeaPlusVoucherDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugNDCPackagingDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugNDCPackagingDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugNDCPackagingSummaryByUnqIdDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugNDCPackagingSummaryByUnqIdDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugNDCPackagingSummaryDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugNDCPackagingSummaryDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugPatLeafletURLByGenericCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugPatLeafletURLByGenericCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugPatLeafletURLByProductCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugPatLeafletURLByProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugPatLeafletURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugPatLeafletURLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugQtyUofMDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugQtyUofMDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugSideEffectsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugSideEffectsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugWarnPregLactDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugWarnPregLactDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugWarningLabelsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugWarningLabelsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetDrugWarningsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetDrugWarningsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetErrorMessageAlertsCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetErrorMessageAlertsCountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetErrorMessageAlertsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetErrorMessageAlertsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyCopayInfoDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyCopayInfoDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyCoverageInfoDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyCoverageInfoDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyDetailDisplayArrCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyDetailDisplayArrCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyDetailDisplayArrDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyDetailDisplayArrDetailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyDetailDisplayHTMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyDetailDisplayHTMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyDetailDisplaySupplyArrCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyDetailDisplaySupplyArrCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyDetailDisplaySupplyHTMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyDetailDisplaySupplyHTMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFormularyDrugAltsDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetFormularyDrugAltsDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetFrequencyDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetFrequencyDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetMUDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetMUDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetNewMessageAlertsCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewMessageAlertsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetNewMessageAlertsCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewMessageAlertsCountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetNewMessageAlertsObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewMessageAlertsObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetNewMessageAlertsXMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewMessageAlertsXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientEligibilityDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientEligibilityDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientEligibilityObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientEligibilityObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientEligibilityOnFileDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientEligibilityOnFileDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientEligibilityOnFileXMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientEligibilityOnFileXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientEligibilityXMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientEligibilityXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientPharmFavsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientPharmFavsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientRxHistoryRequestDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientRxHistoryRequestDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPatientRxHistoryRequestObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPatientRxHistoryRequestObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPharmacyDSCompletedEventHandler(ByVal sender As Object, ByVal e As GetPharmacyDSCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPharmacyDetailObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPharmacyDetailObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPharmacyGeoObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPharmacyGeoObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPharmacyGeoWTypeObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPharmacyGeoWTypeObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPharmacyObjCompletedEventHandler(ByVal sender As Object, ByVal e As GetPharmacyObjCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")>  _
    Public Delegate Sub GetPharmacyXMLCompletedEventHandler(ByVal sender As Object, ByVal e As GetPharmacyXMLCompletedEventArgs)
    
End Namespace
