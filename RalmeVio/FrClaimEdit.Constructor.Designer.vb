Partial Class FrClaimEdit
    Inherits bsFormRf

    Friend WithEvents GbReceivedCoPay As System.Windows.Forms.GroupBox
    Friend WithEvents BsLabel20 As BsLabel
    Friend WithEvents TxCopay As bsMask.bsDecimalTextBox
    Friend WithEvents CmCoPay As spCmbCoPay
    Friend WithEvents GbAutoCodes As BsGroupBox
    Friend WithEvents BtCMN As bsBtBatch
    Friend WithEvents BsLabel31 As BsLabel

    Public Sub New(ByVal nIdClaim As Integer, ByVal nIdPatient As Integer, Optional ByVal IsUseICD10 As Boolean = False, Optional ByVal nIdDefaultInsurDetails As Integer = 0)
        IsDataChanged2 = False
        nFeeRate = 0D
        nLastFromDate = #12/30/1899#
        IsRepeatClaim = False
        Me.IsUseICD10 = False
        IdPriorAuthorization = 0
        rwInsur = Nothing
        CanSelectPatient = False
        IdClaimNewTransaction = 0
        nDefaultModifier1A = 0
        nDefaultModifier1B = 0
        nDefaultModifier1C = 0
        nDefaultModifier1D = 0
        IsRoundMinutes2Up = True
        IsCheckDiagnosesNo = False
        IsNotInsurBill = False
        IdServPlace = 0
        HasUnsavedBillImpactingChanges = False
        IdInsurFilter = Main.C_ID_INVALID
        ToolTip = New System.Windows.Forms.ToolTip()
        IsFromActionCenter = False
        IsGuidedModifierBatch = False
        GuidedModifierIndex = -1
        GuidedModifierReviewedCount = 0
        GuidedModifierUpdatedCount = 0
        OriginalClaimBillingSnapshot = Nothing
        LastDetectedSimilarClaimBillingChanges = New List(Of FrClaimEdit.ClaimBillingChange)()
        IsRendAsProv = Main.C_ID_INVALID
        IdClaim = nIdClaim
        IdPatient = nIdPatient
        IdDefaultInsurDetails = nIdDefaultInsurDetails
        Me.IsUseICD10 = IsUseICD10
        If nIdClaim = 0 Then
            Mode = Main.C_NEW
            Main.DM.IsActiveDiagnosisOnly = True
        Else
            Mode = Main.C_EDIT
            Main.DM.IsActiveDiagnosisOnly = False
            If Main.DM.GetDataFieldBool("SELECT ISICD10 from claims where id = " & IdClaim.ToString()) Then
                Me.IsUseICD10 = True
            End If
        End If
        CanSelectPatient = False
        _New()
    End Sub

    Private Sub _New()
        If Main.DM.IsDemoClaimsReached() And Not (Mode = Main.C_EDIT) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            IsNeedClose = True
            Return
        End If
        InitializeComponent()
        If IdPatient = 0 Then
            Dim frSelect As New FrSelectPatient(False, True, False)
            If frSelect.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If frSelect.IdPatient > 0 Then
                    IdPatient = frSelect.IdPatient
                    frSelect.Close()
                End If
            Else
                IsNeedClose = True
            End If
            frSelect.Dispose()
        End If
        PatientFullName = Main.DM.Patient.GetFullName(IdPatient)
        TxPatientName.Text = PatientFullName
        If IsUseICD10 Then
            TabControlICD.TabPages.Remove(TabICD09)
            TabControlICD.SelectTab(0)
        Else
            TabControlICD.SelectTab(0)
        End If
        FormNew()
        FormShown()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents CmOrdProv As spCmbReferring
    Friend WithEvents BsLabel7 As BsLabel
    Friend WithEvents TxLocDate As bsMask.bsDateTextBox
    Friend WithEvents TxFileDate As bsMask.bsDateTextBox
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BtPaynAdj As bsBtPaynAdj
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtAdd As bsBtAdd
    Friend WithEvents CmState As spCmbStates
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents CmFacility As spCmbFacility
    Friend WithEvents CmClaimsCondition As spCmbClaimsConditions
    Friend WithEvents TxFirstDate As bsMask.bsDateTextBox
    Friend WithEvents TxCurIllnes As bsMask.bsDateTextBox
    Friend WithEvents TxHospTo As bsMask.bsDateTextBox
    Friend WithEvents TxHospFrom As bsMask.bsDateTextBox
    Friend WithEvents TxUnableFrom As bsMask.bsDateTextBox
    Friend WithEvents Label9 As BsLabel
    Friend WithEvents TxUnableTo As bsMask.bsDateTextBox
    Friend WithEvents Label20 As BsLabel
    Friend WithEvents Label19 As BsLabel
    Friend WithEvents Label17 As BsLabel
    Friend WithEvents Label16 As BsLabel
    Friend WithEvents Label15 As BsLabel
    Friend WithEvents Label4 As BsLabel
    Friend WithEvents Label3 As BsLabel
    Friend WithEvents LbName As BsLabel
    Friend WithEvents LbTotalCharge As BsLabel
    Friend WithEvents LbLastSeen As BsLabel
    Friend WithEvents TxLastSeen As bsMask.bsDateTextBox
    Friend WithEvents TxPANValue As bsTextbox
    Friend WithEvents TxTotalMinutes As bsMask.bsDecimalTextBox
    Friend WithEvents BsLabel5 As BsLabel
    Friend WithEvents TxAnesTo As bsMask.bsTimeTextBox
    Friend WithEvents TxAnesFrom As bsMask.bsTimeTextBox
    Friend WithEvents TxMinutesDlr As bsMask.bsDecimalTextBox
    Friend WithEvents TxMinutesIntoUnits As bsMask.bsDecimalTextBox
    Friend WithEvents BsLabel6 As BsLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxTotalCharge As bsTextbox
    Friend WithEvents BtSmPatient As BtSmPatient
    Friend WithEvents LbIsNotBill As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents LbInsurance As BsLabel
    Friend WithEvents BsLabel8 As BsLabel
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle

End Class
