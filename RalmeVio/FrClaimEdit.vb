' Holds the state of a claim-editing form derived from bsFormRf and declares its controls.
' Identifiers, DataViews and DataRow references hold the claim, patient, insurance and other
' records, while flags track mode, read-only state and unsaved changes. A separate group of fields
' tracks a guided batch: it steps through a list of modifier targets by index and counts the
' entries reviewed and updated. Controls declared WithEvents can be wired to handlers by Handles
' clauses, but the privately declared panels, labels and buttons cannot.
Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' These are public fields, so any code holding the form can read or change them directly, with
    ''' no validation or change notification.
    ''' </summary>
    Public IsDataChanged2 As Boolean
    Public WarnOnDataChanged As Boolean
    ''' <summary>
    ''' Decimal keeps the rate exact in base ten, so multiplying it by amounts avoids binary
    ''' floating-point rounding.
    ''' </summary>
    Public nFeeRate As Decimal
    ''' <summary>
    ''' Holds Date.MinValue until it is assigned.
    ''' </summary>
    Public nLastFromDate As Date
    Public IsRepeatClaim As Boolean


    Private IsUseICD10 As Boolean

    Private IdPriorAuthorization As Integer

    Private ClaimSN As Integer
    Private ClaimSnTxt As String

    Private dvTransact As DataView
    Private dvInsurInd As DataView
    ''' <summary>
    ''' In a VB declaration list with one As clause every name shares that type, so all ten names
    ''' are DataRow references, and each is Nothing until assigned.
    ''' </summary>
    Private rwClaims, rwPatient1, rwPatient2, rwPriIns, rwSecIns, rwTerIns, rwIndIns, rwPhys, rwIns, rwInsur As DataRow
    Private rwFacility, rwServPl As DataRow

    ''' <summary>
    ''' All three are Integer and start at 0, so an identifier that was never set reads as 0.
    ''' </summary>
    Private IdClaim, IdPatient, IdDefaultInsurDetails As Integer
    Private IdPhysProv As Integer
    Private PatientFullName As String

    Private CanSelectPatient As Boolean

    Private Mode As Integer
    Private IdClaimNewTransaction As Integer
    Private IsReadOnly As Boolean
    Private TotalCharge As Decimal
    Private Paid As Decimal

    Private nDefaultModifier1A As Integer
    Private nDefaultModifier1B As Integer
    Private nDefaultModifier1C As Integer
    Private nDefaultModifier1D As Integer

    Private IsRoundMinutes2Up As Boolean
    Private nPlaceOfService As Integer

    Private nTypeOfService As Integer
    Private IsCheckDiagnosesNo As Boolean
    Private NoDiagCod As Integer
    Private IsNotInsurBill As Boolean

    Private IdServPlace As Integer

    Private IsDataChanged As Boolean
    ''' <summary>
    ''' This flag is kept apart from IsDataChanged, so the two can differ; both start False.
    ''' </summary>
    Private HasUnsavedBillImpactingChanges As Boolean

    Private PatDef As arPatDefaults.drPatDefault
    Private IdInsurFilter As Integer

    ''' <summary>
    ''' Dim at class level makes this field Private. As an ArrayList, its elements are typed Object
    ''' and need casting when read.
    ''' </summary>
    Dim Medicaid_Lab_Params As ArrayList

    Dim ToolTip As ToolTip

    Dim oClaimAmbulance As ClaimAmbulance

    ''' <summary>
    ''' These layout controls are not declared WithEvents, so their events can only be hooked with
    ''' AddHandler, not with Handles clauses.
    ''' </summary>
    Private PnModernRoot As Panel
    Private PnModernHeader As Panel
    Private PnModernTop As Panel
    Private PnModernBottom As Panel
    Private PnModernLower As Panel
    Private LbDraftBadge As Label
    Private LbRebillIndicator As Label
    Private LbHeaderFileDate As Label

    Private ClaimEntryGuide As GuideScreenChrome

    Private IsGuidedModifierBatch As Boolean
    ''' <summary>
    ''' The list fields start as Nothing, so each one must be created before items are added.
    ''' </summary>
    Private GuidedModifierTargets As List(Of SimilarModifierTarget)
    ''' <summary>
    ''' Starts at 0. Any read of GuidedModifierTargets at this position must keep the index below
    ''' the list's Count.
    ''' </summary>
    Private GuidedModifierIndex As Integer
    Private PendingGuidedModifierTargets As List(Of SimilarModifierTarget)
    Private LbGuidedModifierBatch As Label
    ''' <summary>
    ''' These buttons are declared without WithEvents, so their clicks reach handlers only through
    ''' AddHandler.
    ''' </summary>
    Private BtGuidedSkip As Button
    Private BtGuidedExit As Button

    Private LbVisitType As Label
    Private CmVisitType As ComboBox

    Private GuidedModifierReviewedCount As Integer
    Private GuidedModifierUpdatedCount As Integer
    Private OriginalClaimBillingSnapshot As ClaimBillingSnapshot
    Private LastDetectedSimilarClaimBillingChanges As List(Of ClaimBillingChange)
    Private GuidedBillingChanges As List(Of ClaimBillingChange)
    ''' <summary>
    ''' Friend makes these controls reachable from anywhere in the assembly. Because they are
    ''' WithEvents, assigning a new instance moves every Handles-clause handler from the old control
    ''' to the new one.
    ''' </summary>
    Friend WithEvents TxAcuteMan As bsMask.bsDateTextBox
    Friend WithEvents LbAcuteMan As BsLabel
    Friend WithEvents ChNotBill As System.Windows.Forms.CheckBox
    Friend WithEvents CmReferring As RalmeVio.spCmbReferring
    Friend WithEvents BsLabel9 As RalmeVio.BsLabel
    Friend WithEvents BsLabel10 As RalmeVio.BsLabel
    Friend WithEvents CmSupervising As RalmeVio.spCmbReferring
    Friend WithEvents BsLabel11 As RalmeVio.BsLabel
    Friend WithEvents BtMedicaid As BtZentevel
    Friend WithEvents Tx10d As bsTextbox
    Friend WithEvents BsLabel12 As BsLabel
    Friend WithEvents BsLabel13 As BsLabel
    Friend WithEvents TxBox19 As bsTextbox
    Friend WithEvents BsLabel14 As BsLabel
    Private IsRendAsProv As Integer
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BtPrint As BtPrint
    Friend WithEvents CmInsurance As spCmbClaimInsurances
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel15 As BsLabel
    Friend WithEvents BsLabel16 As BsLabel
    Friend WithEvents CmInsurancePri As spCmbClaimInsurancesPri
    Friend WithEvents CmInsuranceSec As spCmbClaimInsurancesSec
    Friend WithEvents CmInsuranceTer As spCmbClaimInsurancesTer
    Friend WithEvents BtAmbulance As bsBtAmbulance
    Friend WithEvents BsLabel17 As BsLabel
    Friend WithEvents BsLabel18 As BsLabel
    Friend WithEvents CmClaimFreqCodes As RalmeVio.spCmbClaimFrequencyCodes
    Friend WithEvents BsLabel26 As RalmeVio.BsLabel
    Friend WithEvents BsLabel29 As RalmeVio.BsLabel
    Friend WithEvents BsLabel30 As RalmeVio.BsLabel
    Friend WithEvents TxClaimStatusRef As bsTextbox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents BxAnesthesia As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents BxProcedures As System.Windows.Forms.GroupBox
    Friend WithEvents CmPriorAut As RalmeVio.spCmbPriorAut
    Friend WithEvents FlowLayoutPanelServices As FlowLayoutPanel
    Friend WithEvents Label2 As BsLabel
    Friend WithEvents Label12 As BsLabel
    Friend WithEvents BsLabel32 As BsLabel
    Friend WithEvents BsLabel33 As BsLabel
    Friend WithEvents BsLabel34 As BsLabel
    Friend WithEvents BsLabel35 As BsLabel
    Friend WithEvents Label7 As BsLabel
    Friend WithEvents CmSpinalManipulationInfo As spCmbSpinalManipulationInfo
    Friend WithEvents BtRepeatProc As bsBtRepProc
    Friend WithEvents TxPatientName As bsTextbox
    Friend WithEvents TxCasualityNumber As bsTextbox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TxXRayDate As bsMask.bsDateTextBox
    Friend WithEvents BsLabel25 As RalmeVio.BsLabel
    Friend WithEvents BtSuppInfo As RalmeVio.BtZentevel
    Friend WithEvents BsLabel40 As RalmeVio.BsLabel
    Friend WithEvents CmCurrentIllnessQualifier As RalmeVio.spCmbCurrentIllnessQualifier
    Friend WithEvents TabControlICD As RalmeVio.spWizardPages
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmProvider As RalmeVio.spCmbProvider2
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle9 As System.Windows.Forms.DataGridTableStyle

End Class
