' Declares the designer-marked partial FrPatPaynAdj form, derived from bsFormRf, and the fields
' its other parts share. Fields fall into groups: fifteen table styles, a public change flag, two
' sets of DataView, Decimal totals and Boolean flags, one per grid, and a set of panels and
' labels.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrPatPaynAdj
  Inherits bsFormRf

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets methods with Handles clauses receive these table styles' events, and Friend
  ''' exposes them to other code in the same assembly.
  ''' </summary>
  Friend WithEvents DataGridTableStyle129 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle130 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle131 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle132 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle133 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle134 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle135 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle136 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle137 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle138 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle139 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle140 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle141 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle142 As DataGridTableStyle
  Friend WithEvents DataGridTableStyle143 As DataGridTableStyle

  ''' <summary>
  ''' Being Public, code outside the form can read or set this flag; it starts as False, the Boolean
  ''' default, until something assigns it.
  ''' </summary>
  Public IsDataChanged As Boolean

  Private IdPatient As Integer
  Private FormMode As Integer
  Private PatDef As arPatDefaults.drPatDefault

  'Grid1
  Private dvGrid1Claims As DataView
  ''' <summary>
  ''' Both grid flags and both Boolean column flags start False, so each tracks a step not yet done
  ''' for its grid.
  ''' </summary>
  Private IsGrid1Filled As Boolean
  Private Grid1PatPortion As Decimal
  Private IsGrid1Columns As Boolean
  Private IsOneClaim As Boolean
  Private IdClaim As Integer

  Private dvGrid2PaynAdj As DataView
  ''' <summary>
  ''' All Decimal totals here start at zero until assigned.
  ''' </summary>
  Private Grid2TotalCharge As Decimal
  Private Grid2PatPortion As Decimal
  Private Grid2Paid As Decimal
  Private Grid2Balance As Decimal
  Private IsGrid2Columns As Boolean
  Private IsGrid2Filled As Boolean

  ''' <summary>
  ''' Holds Nothing until a row is assigned, so code reading it must check for Nothing first.
  ''' </summary>
  Private rwPaynAdj As DataRow
  Private nTotalCharge As Decimal
  Private nPrevTypeValue As Integer
  Private FirstAmount As Decimal
  Private FAmountValue As Decimal
  Private FTransactionValue As String
  Private IsPressedSaveAdj As Boolean
  Private ServiceDate As Date
  Private Balance As Decimal
  Private PatPort As Decimal
  Private IdCoPayOld As Integer
  Private SaveAdjPrevPnbType2 As Integer
  Private SaveAdjPnbDate As Date
  ''' <summary>
  ''' Like the panel and label fields below, this reference is Nothing until assigned.
  ''' </summary>
  Private Checks As arChecks
  Private NotBillPat As Boolean
  Private IsCreditCardTransaction As Boolean
  Private IdCreditCardTransaction As Integer
  ''' <summary>
  ''' Starts False and shares no declaration with the panels and labels below.
  ''' </summary>
  Private IsModernShellBuilt As Boolean
  Private PnHeader As Panel
  Private PnPatientBar As Panel
  Private PnDeductibleCard As Panel
  Private PnBalanceCard As Panel
  Private PnResponsibilityCard As Panel
  Private LbHeaderTitle As Label
  Private LbHeaderPatient As Label
  Private LbHeaderMeta As Label
  Private LbCardDeductible As Label
  Private LbCardBalance As Label
  Private LbCardResponsibility As Label
  Private LbCardResponsibilityValue As Label
  Private LbCardCalculated As Label
  Private LbNoTransactions As Label

End Class
