''' <summary>
''' Modal dialog that edits the ambulance details of a claim, kept in oClaimAmbulance. The
''' constructor stores the given object and patient id, then FormNew reloads every combo box and,
''' when an object was passed, copies its values into the controls. Save checks that the condition
''' boxes are filled without gaps, creates the object if none was passed, copies every control value
''' back and closes with OK. Removing the data sets the object to Nothing but also closes with OK,
''' so after OK the caller must check for Nothing. Cancel closes without touching the object.
''' </summary>
Public Class FrAmbulance
    ''' <summary>
    ''' Read by the caller after the dialog closes; Nothing after removal, or after Save if it never
    ''' ran.
    ''' </summary>
    Public oClaimAmbulance As ClaimAmbulance
    Public IdPatient As Integer = 0

    Public Sub New(ByVal oClaimAmbulance As ClaimAmbulance, ByVal IdPatient As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.oClaimAmbulance = oClaimAmbulance
        Me.IdPatient = IdPatient
        ' Runs after both fields are assigned, because FormNew reads IdPatient and
        ' oClaimAmbulance.
        FormNew()
    End Sub

    Private Sub FormNew()
        CmTrnsRsnCodes.ReloadData()
        CmAmbCond1.ReloadData()
        CmAmbCond2.ReloadData()
        CmAmbCond3.ReloadData()
        CmAmbCond4.ReloadData()
        CmAmbCond5.ReloadData()
        ' The patient id is assigned before ReloadData for both address boxes, so the reload sees
        ' this patient.
        CmPickupAddress.IdPatient = IdPatient
        CmPickupAddress.ReloadData()
        CmDropOffAddress.IdPatient = IdPatient
        CmDropOffAddress.ReloadData()

        If Not oClaimAmbulance Is Nothing Then
            FillDecimalValue(TxWeight, oClaimAmbulance.Weight)
            FillDecimalValue(TxMiles, oClaimAmbulance.Miles)
            FillTxText(TxStretcherDesc, oClaimAmbulance.StretcherDesc)
            FillTxText(TxRoundTripDesc, oClaimAmbulance.RoundTripDesc)
            ' Selections are set only after the lists above have been reloaded.
            CmAmbCond1.Value = oClaimAmbulance.IdCond1
            CmAmbCond2.Value = oClaimAmbulance.IdCond2
            CmAmbCond3.Value = oClaimAmbulance.IdCond3
            CmAmbCond4.Value = oClaimAmbulance.IdCond4
            CmAmbCond5.Value = oClaimAmbulance.IdCond5
            CmTrnsRsnCodes.Value = oClaimAmbulance.IdTrnsReCode
            CmPickupAddress.Value = oClaimAmbulance.IdPickupAddress
            CmDropOffAddress.Value = oClaimAmbulance.IdDropOffAddress
            ' Setting Checked raises CheckedChanged only if the value changes, which enables or
            ' disables the matching address box.
            ChPickUpUsePatAddr.Checked = oClaimAmbulance.IsPickUpUsePatAddr
            ChDropOffUsePatAddr.Checked = oClaimAmbulance.IsDropOffUsePatAddr
        End If
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' On failure the dialog stays open with focus on the first gap, and no message is shown.
        If Validate() Then

            If oClaimAmbulance Is Nothing Then
                oClaimAmbulance = New ClaimAmbulance()
            End If

            oClaimAmbulance.Weight = TxWeight.Value
            oClaimAmbulance.Miles = TxMiles.Value
            oClaimAmbulance.IdTrnsReCode = CmTrnsRsnCodes.Value
            oClaimAmbulance.IdCond1 = CmAmbCond1.Value
            oClaimAmbulance.IdCond2 = CmAmbCond2.Value
            oClaimAmbulance.IdCond3 = CmAmbCond3.Value
            oClaimAmbulance.IdCond4 = CmAmbCond4.Value
            oClaimAmbulance.IdCond5 = CmAmbCond5.Value
            oClaimAmbulance.StretcherDesc = TxStretcherDesc.Text.Trim
            oClaimAmbulance.RoundTripDesc = TxRoundTripDesc.Text.Trim
            oClaimAmbulance.IdPickupAddress = CmPickupAddress.Value
            oClaimAmbulance.IdDropOffAddress = CmDropOffAddress.Value
            oClaimAmbulance.IsPickUpUsePatAddr = ChPickUpUsePatAddr.Checked
            oClaimAmbulance.IsDropOffUsePatAddr = ChDropOffUsePatAddr.Checked

            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' One handler serves both check boxes and recomputes both address boxes each time.
    ''' </summary>
    Private Sub ChPickUpDropOffUsePatAddr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPickUpUsePatAddr.CheckedChanged, ChDropOffUsePatAddr.CheckedChanged
        CmPickupAddress.Enabled = Not ChPickUpUsePatAddr.Checked
        CmDropOffAddress.Enabled = Not ChDropOffUsePatAddr.Checked
    End Sub

    Private Sub SetControls()

    End Sub

    ''' <summary>
    ''' A value of zero or less counts as empty. For example, with Cond1 = 4, Cond2 = 0 and Cond3 =
    ''' 7, the second branch fires and focuses Cond2. Only the first gap found is reported.
    ''' </summary>
    Private Function Validate() As Boolean

        If CmAmbCond2.Value > 0 AndAlso CmAmbCond1.Value <= 0 Then
            CmAmbCond1.Focus()
            Return False
        ElseIf CmAmbCond3.Value > 0 AndAlso CmAmbCond2.Value <= 0 Then
            CmAmbCond2.Focus()
            Return False
        ElseIf CmAmbCond4.Value > 0 AndAlso CmAmbCond3.Value <= 0 Then
            CmAmbCond3.Focus()
            Return False
        ElseIf CmAmbCond5.Value > 0 AndAlso CmAmbCond4.Value <= 0 Then
            CmAmbCond4.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub LnkRemoveAmbulanceData_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkRemoveAmbulanceData.LinkClicked
        ' OK is returned, not Cancel, so the caller sees the removal.
        oClaimAmbulance = Nothing
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
