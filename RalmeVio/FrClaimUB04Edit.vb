' A partial form class, deriving from RalmeVio.bsFormRf, that declares only state here: data views
' and rows, integer identifiers, a mode value, currency amounts, six diagnosis integers,
' change-tracking flags, and controls declared WithEvents so that methods can bind to their events
' with Handles clauses.
Partial Public Class FrClaimUB04Edit
    Inherits RalmeVio.bsFormRf

    ''' <summary>
    ''' Public, so code outside the form can set it; like every field here without an initializer,
    ''' it starts at its type's default, here False.
    ''' </summary>
    Public WarnOnDataChanged As Boolean
    Private ServiceLinesCount As Integer
    ''' <summary>
    ''' The DataView and DataRow fields start as Nothing, so reading a column through any of them
    ''' before assignment throws a NullReferenceException.
    ''' </summary>
    Private dvTransact As DataView
    Private dvProcedures As DataView
    Private rwClaims As DataRow
    Private rwClaimOccuNCond As DataRow
    Private rwPatient1 As DataRow
    Private rwPatient2 As DataRow
    Private rwPriIns As DataRow
    Private rwSecIns As DataRow
    Private rwTerIns As DataRow
    Private rwPhys As DataRow
    Private rwIns As DataRow

    ''' <summary>
    ''' These Integer identifiers read 0 until something assigns them.
    ''' </summary>
    Private IdClaim As Integer
    Private IdPatient As Integer
    Private IdPhysProv As Integer
    Private IdInsur As Integer
    Private PatientFullName As String
    Private Mode As Integer

    Private IsReadOnly As Boolean
    ''' <summary>
    ''' Decimal keeps currency amounts exact in base ten, where Double would round values such as
    ''' 0.1; all three amounts start at 0.
    ''' </summary>
    Private TotalCharge As Decimal
    Private Paid As Decimal
    Private nFeeRate As Decimal

    ''' <summary>
    ''' These are six separate fields rather than an array, so any code that walks all of them must
    ''' name each one; each starts at 0.
    ''' </summary>
    Private nLastPatientDiagnosis1 As Integer
    Private nLastPatientDiagnosis2 As Integer
    Private nLastPatientDiagnosis3 As Integer
    Private nLastPatientDiagnosis4 As Integer
    Private nLastPatientDiagnosis5 As Integer
    Private nLastPatientDiagnosis6 As Integer

    ''' <summary>
    ''' Identifies that some data has been changed
    ''' </summary>
    Private IsDataChanged As Boolean

    Private PatDef As arPatDefaults.drPatDefault
    ''' <summary>
    ''' Reassigning a WithEvents field detaches its Handles-bound methods from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents TxUBCodeQA1 As RalmeVio.bsTextbox
    Friend WithEvents DataGridTableStyle34 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle35 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle36 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle37 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CmAutoCodes As RalmeVio.spCmbAutoCodes
    Friend WithEvents BsLabel100 As RalmeVio.BsLabel
    Friend WithEvents DataGridTableStyle38 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle39 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle40 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle41 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtChangeMonth As RalmeVio.bsBtRepProc
    Friend WithEvents DataGridTableStyle42 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle43 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CmbMonths As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridTableStyle44 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle45 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' This DataRow is declared among the controls but, like the other rows, starts as Nothing.
    ''' </summary>
    Private rwValueCodes As DataRow
    Private components As System.ComponentModel.IContainer
    Friend WithEvents LbFloatCoPay As RalmeVio.BsLabel
    Friend WithEvents BtRepClaim As RalmeVio.bsBtRepProc
    Friend WithEvents TxFileDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsLabel4 As RalmeVio.BsLabel
    Friend WithEvents BtPaynAdj As RalmeVio.bsBtPaynAdj
    Friend WithEvents BtSaveAdd As RalmeVio.bsBtSaveAdj
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents TxDischargeDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxAdmissionDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxPAN As RalmeVio.spLookUpPatientControl
    Friend WithEvents Label19 As RalmeVio.BsLabel
    Friend WithEvents Label15 As RalmeVio.BsLabel
    Friend WithEvents LbName As RalmeVio.BsLabel
    Friend WithEvents LbTotalCharge As RalmeVio.BsLabel
    Friend WithEvents TxPANValue As RalmeVio.bsTextbox
    Friend WithEvents BsLabel6 As RalmeVio.BsLabel
    Friend WithEvents TxTotalCharge As RalmeVio.bsTextbox
    Friend WithEvents BtSmPatient As RalmeVio.BtSmPatient
    Friend WithEvents LbIsNotBill As System.Windows.Forms.Label
End Class
