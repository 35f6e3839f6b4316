' Builds the UB-04 claim editing form for either a new claim (id 0) or an existing one. Each
' constructor sets the claim id, patient, mode, diagnosis filtering and the ICD-10 choice before
' calling _New, because _New reads these values. _New checks the demo claim limit, creates the
' designer controls, applies the insurer filter and ICD-10 relabeling, and then hands off to
' FormNew. Dispose releases the designer components along with the base form.
Partial Public Class FrClaimUB04Edit
    Inherits bsFormRf

    Public IsDataChanged2 As Boolean = False
    Public IsRepeatedClaim As Boolean = False
    Private IsUseICD10 As Boolean = False
    Private IsInsurFilter As Boolean = False
    Private IdInsurFilter As Integer = C_ID_INVALID
    Private dClaimDos As Date = #12/30/1899#
    Private HaveProcedures As Boolean = False
    Private CanSelectPatient As Boolean = False
    Private IdClaimNewTransaction As Integer = 0
    Private IsRoundMinutes2Up As Boolean = True
    Private nDefaultModifier1A As Integer = 0
    Private nDefaultModifier1B As Integer = 0
    Private nDefaultModifier1C As Integer = 0

    Private IsNotBill As Boolean = False
    ''' <summary>
    ''' Replaces "ICD9" with "ICD10" in the title label, in the text of each tab page's direct child
    ''' controls, and in the tab titles. It then switches every diagnosis combo to ICD-10 data.
    ''' Controls nested inside panels on a tab are not scanned. This must run after
    ''' InitializeComponent, because the controls do not exist before then.
    ''' </summary>
    Private Sub SwitchToICD10()

        If IsDev Then Me.Text = Me.Text & " ICD10"

        Me.BsLabel88.Text = Me.BsLabel88.Text.Replace("ICD9", "ICD10")

        Dim i As Integer
        For i = 0 To TabUB04.TabPages.Count - 1
            For Each Ctrl As Control In tabUB04.TabPages.Item(i).Controls
                If Ctrl.Text.Contains("ICD9") Then
                    Ctrl.Text = Ctrl.Text.Replace("ICD9", "ICD10")
                End If
            Next

            tabUB04.TabPages.Item(i).Text = tabUB04.TabPages.Item(i).Text.Replace("ICD9", "ICD10")
        Next

        Me.CmPrincipalDiagnos.SetData_ICD10()
        Me.CmAdmitDXDiagnos.SetData_ICD10()
        Me.CmPatReasonDiagnos1.SetData_ICD10()
        Me.CmPatReasonDiagnos2.SetData_ICD10()
        Me.CmPatReasonDiagnos3.SetData_ICD10()

        Me.CmDiagnosA.SetData_ICD10()
        Me.CmDiagnosB.SetData_ICD10()
        Me.CmDiagnosC.SetData_ICD10()
        Me.CmDiagnosD.SetData_ICD10()
        Me.CmDiagnosE.SetData_ICD10()
        Me.CmDiagnosF.SetData_ICD10()
        Me.CmDiagnosG.SetData_ICD10()
        Me.CmDiagnosH.SetData_ICD10()
        Me.CmDiagnosI.SetData_ICD10()
        Me.CmDiagnosJ.SetData_ICD10()
        Me.CmDiagnosK.SetData_ICD10()
        Me.CmDiagnosL.SetData_ICD10()
        Me.CmDiagnosM.SetData_ICD10()
        Me.CmDiagnosN.SetData_ICD10()
        Me.CmDiagnosO.SetData_ICD10()
        Me.CmDiagnosP.SetData_ICD10()
        Me.CmDiagnosQ.SetData_ICD10()
    End Sub

    Public Sub New(ByVal nIdClaim As Integer, Optional ByVal IsICD10 As Boolean = False)

        Me.IdClaim = nIdClaim

        Me.IdPatient = DM.GetDataFieldInt("SELECT IDPATIENT FROM CLAIMS WHERE ID = " & nIdClaim.ToString)

        ' For a new claim, only active diagnoses are listed and the caller's IsICD10 is used. For
        ' an existing claim, all diagnoses are listed and the ICD-10 flag is read from the stored
        ' claim, so the argument is ignored.
        If nIdClaim = 0 Then
            Me.Mode = C_NEW
            DM.IsActiveDiagnosisOnly = True
            Me.IsUseICD10 = IsICD10
        Else
            Me.Mode = C_EDIT
            DM.IsActiveDiagnosisOnly = False
            Me.IsUseICD10 = DM.GetDataFieldBool("SELECT ISICD10 FROM CLAIMS WHERE ID = " & nIdClaim.ToString)
        End If

        Me.CanSelectPatient = True

        _New()

    End Sub

    ''' <summary>
    ''' The caller supplies the patient, so patient selection is turned off. Here IsICD10 is always
    ''' taken from the argument, even when editing an existing claim.
    ''' </summary>
    Public Sub New(ByVal nIdClaim As Integer, ByVal nIdPatient As Integer, Optional ByVal IsICD10 As Boolean = False)

        Me.IdClaim = nIdClaim
        Me.IdPatient = nIdPatient
        Me.IsUseICD10 = IsICD10
        If nIdClaim = 0 Then
            Me.Mode = C_NEW
            DM.IsActiveDiagnosisOnly = True
        Else
            Me.Mode = C_EDIT
            DM.IsActiveDiagnosisOnly = False
        End If

        Me.CanSelectPatient = False

        _New()

    End Sub


    Private Sub _New()

        ' Once the demo limit is reached, a new claim is refused. The form marks itself cancelled
        ' and pending close, then returns before any controls are built. Edits still open.
        If DM.IsDemoClaimsReached() And Mode <> C_EDIT Then

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.IsNeedClose = True
            Exit Sub
        End If

        DM.ReloadDiagnosis = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Passes the insurer filter to the PAN box, which needs the control to exist.
        If Me.IsInsurFilter Then
            TxPAN.IsInsurFilter = Me.IsInsurFilter
            TxPAN.IdInsurFilter = Me.IdInsurFilter

        End If

        If IsUseICD10 Then
            Me.SwitchToICD10()
        End If

        FormNew()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

End Class
