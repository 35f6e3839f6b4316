' Holds the state of a patient editing form built on bsFormRf. The state includes patient keys,
' two patient data rows, views and a table over related records, change-tracking flags, a patient
' defaults record and a co-pay amount. It also declares panels, flow panels and labels for a
' workspace layout with Demo, Files, Ins and Def sections, plus three claim-type codes. The
' designer region declares the controls as Friend WithEvents, so any method in the class can bind
' to their events with a Handles clause. Only declarations appear here, and every field keeps its
' type's default (Nothing, False or 0) until code in the class assigns it.
Partial Public Class FrPatientEdit
    Inherits bsFormRf

#Region " Variables Declaration "
    ''' <summary>
    ''' Public, so a caller can set it on the instance before showing the form; it is False until
    ''' set.
    ''' </summary>
    Public WarnOnDataChanged As Boolean
    ''' <summary>
    ''' Public view that stays Nothing until assigned, so reading its rows before then raises a null
    ''' reference error.
    ''' </summary>
    Public dvDocs As DataView

#Region " Patient Data Variables "
    ''' <summary>
    ''' IdPatient and IdOriginalPatient are separate Integer fields, both 0 until assigned, so the
    ''' form can hold two patient keys at once and compare them.
    ''' </summary>
    Public IdPatient As Integer
    Public IdOriginalPatient As Integer

    ''' <summary>
    ''' Private, so only this class can fill it; it starts as Nothing, as does the schedule view
    ''' below.
    ''' </summary>
    Private tbClosedClaims As DataTable
    Private dvPatSchedule As DataView

    ''' <summary>
    ''' Two public DataRow fields, so the form can hold two patient rows side by side; each is
    ''' Nothing until assigned, and callers outside the form can read or replace either one.
    ''' </summary>
    Public rwPatient1 As DataRow
    Public rwPatient2 As DataRow
    ''' <summary>
    ''' NewPan, FormMode and lCopy start at 0, 0 and False; FormMode has no named constants here, so
    ''' only the code that assigns it fixes which integer values are meaningful.
    ''' </summary>
    Private NewPan As Integer
    Private FormMode As Integer
    Private lCopy As Boolean

#End Region 'Patient Data Variables

    ''' <summary>
    ''' Private, unlike WarnOnDataChanged, so only the form itself can raise or clear it.
    ''' </summary>
    Private IsDataChanged As Boolean   'flag for checking "do we need save it now"

    ''' <summary>
    ''' Holds a drPatDefault nested in arPatDefaults; it is Nothing until assigned, so its members
    ''' must not be read before then.
    ''' </summary>
    Private PatDef As arPatDefaults.drPatDefault

    '-- Claims Validation variables
    Private dr As DialogResult
    ''' <summary>
    ''' Decimal rather than Double, so sums of co-pay amounts keep exact cents with no binary
    ''' rounding; it is 0D by default.
    ''' </summary>
    Private CoPay As Decimal

#Region " Workspace Shell Variables "
    ''' <summary>
    ''' The workspace shell controls are plain Private fields, not WithEvents, so no Handles clause
    ''' can attach to them; any event wiring needs AddHandler, and each stays Nothing until it is
    ''' created and added to a Controls collection.
    ''' </summary>
    Private PnWorkspaceHeader As Panel
    Private PnAccountDivider As Panel
    Private PnWorkspaceNav As Panel
    Private PnWorkspaceWorkflow As Panel
    Private PnWorkspaceBottom As Panel

    Private pnlTopActions As Panel
    Private pnlBottomCommit As Panel
    ''' <summary>
    ''' A FlowLayoutPanel places its children in the order they are added and wraps them by default,
    ''' so the order in which controls are added to these two panels fixes their on-screen order.
    ''' </summary>
    Private FlpTopActions As FlowLayoutPanel
    Private FlpBottomCommit As FlowLayoutPanel

    Private LbWorkspaceAccountValue As Label
    Private LbWorkspacePatientName As Label
    Private LbWorkspaceMeta As Label
    Private LbWorkspaceMetaDot As Label
    Private LbWorkspaceNextAction As Label

    ''' <summary>
    ''' Every section label in the Demo, Files, Ins and Def groups has a divider Panel with the same
    ''' suffix, so a new section following this pattern needs both a Label field and a Panel field.
    ''' </summary>
    Private LbDemoSectionContact As Label
    Private LbDemoSectionPersonal As Label
    Private LbDemoSectionProvider As Label

    Private PnDemoDividerContact As Panel
    Private PnDemoDividerPersonal As Panel
    Private PnDemoDividerProvider As Panel

    ''' <summary>
    ''' These two extra Demo labels have no matching divider panel, unlike the section labels.
    ''' </summary>
    Private LbDemoEmergencyPhone As Label
    Private LbDemoSignature As Label

    Private LbFilesSectionNotes As Label
    Private LbFilesSectionDocs As Label
    Private PnFilesDividerNotes As Panel
    Private PnFilesDividerDocs As Panel

    Private LbInsSectionPlans As Label
    Private LbInsSectionGuarantor As Label
    Private LbInsSectionAddress As Label
    Private LbInsSectionPayGroup As Label
    Private PnInsDividerPlans As Panel
    Private PnInsDividerGuarantor As Panel
    Private PnInsDividerAddress As Panel
    Private PnInsDividerPayGroup As Panel

    Private LbDefSectionClinical As Label
    Private LbDefSectionAuthorization As Label
    Private LbDefSectionIcd10 As Label
    Private LbDefSectionCharges As Label
    Private PnDefDividerClinical As Panel
    Private PnDefDividerAuthorization As Panel
    Private PnDefDividerIcd10 As Panel
    Private PnDefDividerCharges As Panel

    ''' <summary>
    ''' Const strings are fixed at compile time and inlined at each use; under the default Option
    ''' Compare Binary, a comparison against them is case-sensitive, so "ub04" does not equal
    ''' WORKSPACE_CLAIMTYPE_UB04.
    ''' </summary>
    Private Const WORKSPACE_CLAIMTYPE_1500 As String = "1500"
    Private Const WORKSPACE_CLAIMTYPE_UB04 As String = "UB04"
    Private Const WORKSPACE_CLAIMTYPE_WC As String = "WC"
#End Region


#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' A method declared with Handles can name any WithEvents field; renaming the field breaks
    ''' every such clause, and assigning a new control to it detaches the handlers from the old
    ''' instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btAddIns As RalmeVio.bsBtAdd
    Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle13 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle14 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents TxGrMidName As RalmeVio.bsTextbox
    Friend WithEvents LbGrMn As RalmeVio.BsLabel
    Friend WithEvents DataGridTableStyle16 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle17 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle19 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle20 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle22 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle23 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle25 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle26 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle28 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle29 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle31 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle32 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle34 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle35 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle37 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle38 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle40 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle41 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle43 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle44 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle46 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle47 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle49 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle50 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle52 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtPrintDoc As RalmeVio.BtPrint
    Friend WithEvents DataGridTableStyle53 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle55 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle56 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle58 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtCheckAll As RalmeVio.BtReProcess
    Friend WithEvents DataGridTableStyle59 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle61 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle62 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle64 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtPrintNote As RalmeVio.BtPrint
    Friend WithEvents DataGridTableStyle65 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle67 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle68 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle70 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle71 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle73 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle74 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents ChRetire As RalmeVio.BsCheckBox
    Friend WithEvents DataGridTableStyle76 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle77 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle79 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle80 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle82 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle83 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle85 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle86 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle88 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle89 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle91 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle92 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle166 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle167 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle169 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle170 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle172 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle173 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Declared as bsDataGrid with no namespace, unlike the RalmeVio-qualified controls around it,
    ''' so the name resolves through the enclosing namespace or the project imports.
    ''' </summary>
    Friend WithEvents GridPatSchedules As bsDataGrid
    Friend WithEvents DataGridTableStyle175 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle176 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle177 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle179 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents LbAmountCoPay As RalmeVio.BsLabel
    Friend WithEvents LbFloatingCoPay As RalmeVio.BsLabel
    Friend WithEvents DataGridTableStyle180 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle181 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle183 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle184 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle185 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle187 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle188 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle189 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle191 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle192 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle193 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle195 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle196 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle197 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle199 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle200 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle201 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle203 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle204 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle205 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle207 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle208 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle209 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle211 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle212 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle213 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle215 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle216 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle217 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle219 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' The Schedule From and To fields each pair a BsLabel with a bsDateTextBox from the nested
    ''' bsMask namespace, and BtPatScheduleSearch is declared beside them.
    ''' </summary>
    Friend WithEvents LbScheduleTo As RalmeVio.BsLabel
    Friend WithEvents TxScheduleTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbScheduleFrom As RalmeVio.BsLabel
    Friend WithEvents TxScheduleFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents DataGridTableStyle220 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle221 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtPatScheduleSearch As RalmeVio.bsBtFind
    Friend WithEvents DataGridTableStyle223 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle224 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle225 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents DataGridTableStyle227 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle228 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle229 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle231 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle232 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle233 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle235 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle236 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle237 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle239 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle240 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle241 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents TxRecallNote As RalmeVio.bsTextbox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle243 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' BtAddClaim and the PictureBox fields that follow are declared as PictureBox, not Button, so
    ''' they cannot take keyboard focus and have no AcceptButton or DialogResult behavior; code
    ''' reacts to them only through their Click or mouse events.
    ''' </summary>
    Friend WithEvents BtAddClaim As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' One ToolTip component can attach text to many controls through SetToolTip, which lets it
    ''' serve the image-only PictureBox fields above.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DataGridTableStyle379 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle380 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle381 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle382 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle383 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle384 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' BtUB04Claim and BtWCClaim share BtAddClaim's PictureBox type, so they get the same
    ''' click-only behavior.
    ''' </summary>
    Friend WithEvents BtUB04Claim As System.Windows.Forms.PictureBox
    Friend WithEvents BtWCClaim As System.Windows.Forms.PictureBox
    Friend WithEvents BtClaims As System.Windows.Forms.PictureBox
    Friend WithEvents BtPaynAdj As System.Windows.Forms.PictureBox
    Friend WithEvents BtCoPay As System.Windows.Forms.PictureBox
    Friend WithEvents BtTransactions As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridTableStyle385 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle386 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle387 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle388 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle389 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle390 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle391 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle392 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle393 As System.Windows.Forms.DataGridTableStyle

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' CmDiag6 and CmDiag5 both use the RalmeVio vsCmDiagnos control type.
    ''' </summary>
    Friend WithEvents CmDiag6 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiag5 As RalmeVio.vsCmDiagnos
    Friend WithEvents BtRptSuperBill As RalmeVio.BtPrint
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' TxRecall is a bsDateTextBox, while TxRecallNote is a plain bsTextbox, so only the recall
    ''' date goes through the masked date control.
    ''' </summary>
    Friend WithEvents TxRecall As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BtReferringEdit As RalmeVio.BtSmPatient
    Friend WithEvents BtProviderEdit As RalmeVio.BtSmPatient
    Friend WithEvents SpBox2 As RalmeVio.spBox
    Friend WithEvents BsLabel12 As RalmeVio.BsLabel
    Friend WithEvents BsLabel11 As RalmeVio.BsLabel
    Friend WithEvents BsLabel10 As RalmeVio.BsLabel
    Friend WithEvents SpBox4 As RalmeVio.spBox
    ''' <summary>
    ''' Both counters use bsDecimalTextBox from the bsMask namespace rather than a plain text box.
    ''' </summary>
    Friend WithEvents TxNumberCancellation As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxVisitsNumber As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents BsLabel16 As RalmeVio.BsLabel
    Friend WithEvents BsLabel15 As RalmeVio.BsLabel
    Friend WithEvents BsLabel14 As RalmeVio.BsLabel
    Friend WithEvents BsLabel13 As RalmeVio.BsLabel
    ''' <summary>
    ''' TxVisitsLast and TxVisitsFirst use the same bsDateTextBox type as the schedule range boxes.
    ''' </summary>
    Friend WithEvents TxVisitsLast As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxVisitsFirst As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents SpBox6 As RalmeVio.spBox
    ''' <summary>
    ''' LbDate is a stock Windows Forms Label rather than a BsLabel, so it has only standard Label
    ''' behavior.
    ''' </summary>
    Friend WithEvents LbDate As System.Windows.Forms.Label

#End Region

End Class
