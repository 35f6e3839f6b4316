''' <summary>
''' Dialog for entering a new co-pay refund or editing an existing one. The constructor picks the
''' mode from the refund id and then calls FormNew. FormNew loads the refund row and fills the
''' controls from it, and it locks them when the current user lacks edit rights on ENPATIENT.
''' BtSave_Click checks the input, writes the fields into the loaded row (or a new one), saves it by
''' id and updates the co-pay's refund balance. It then closes with an OK result.
''' </summary>
Public Class FrRefundEdit

    Dim rwCoPayRefund As DataRow
    Dim CurID As Integer
    Dim Mode As Integer
    Dim IdPatient As Integer
    Dim PatientPAN As String
    Dim PatientName As String
    Dim PatientDOB As Date
    Dim Balance As Decimal
    Dim IdCopay As Integer

    Public Sub New(ByVal lCurId As Integer, ByVal nIdCopay As Integer, ByVal nIdPatient As Integer)
        MyBase.New()

        CurID = lCurId
        IdCopay = nIdCopay
        IdPatient = nIdPatient
        ' An id of zero means a new refund; any other id edits an existing one.
        If lCurId = 0 Then Mode = C_NEW Else Mode = C_EDIT

        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        CmPMType.ReloadData()
        If Mode = C_NEW Then
            Text = "Edit New Refund Data"
            TxDate.Value = Today
        Else
            Text = "Edit Refund Data"
        End If
        ' The lookup runs in both modes. If no row comes back, the controls keep their default
        ' values.
        rwCoPayRefund = DM.CoPayRefund.GetRowById(CurID)
        If Not rwCoPayRefund Is Nothing Then
            ' A stored date of 1/1/1900 counts as unset and is replaced with today, directly in
            ' the row.
            If CDate(rwCoPayRefund("DATEREFUND")) = #1/1/1900# Then rwCoPayRefund("DATEREFUND") = Date.Today
            TxDate.Value = CDate(rwCoPayRefund("DATEREFUND"))
            TxAmount.Value = CDec(rwCoPayRefund("REFUND"))
            CmPMType.Value = CInt(rwCoPayRefund("IDPMTYPE"))
            TxCheck.Text = CStr(rwCoPayRefund("CHECKNO"))

            TxCheck.MaxLength = 20

            ' Check secutity
            If Not SC.GetRight("ENPATIENT").CanEdit Then
                TxDate.Enabled = False
                TxAmount.Enabled = False
                CmPMType.Enabled = False
                TxCheck.Enabled = False
                BtSave.Enabled = False
            End If
        End If
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        If Mode = C_NEW Then
            TxDate.Focus()
        Else
            TxDate.Focus()
        End If
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' The 1/1/1900 value also marks a missing date here; a zero amount likewise stops the save
        ' and focuses that field.
        If TxDate.Value = #1/1/1900# Then
            TxDate.Focus()
            Exit Sub
        End If
        If TxAmount.Value = 0 Then
            TxAmount.Focus()
            Exit Sub
        End If

        ' With no row loaded (the usual new case), a fresh row is requested so the field writes
        ' below have a target.
        If rwCoPayRefund Is Nothing Then
            rwCoPayRefund = DM.CoPayRefund.GetNewRow
        End If

        rwCoPayRefund("DATEREFUND") = TxDate.Value
        rwCoPayRefund("IDCOPAY") = IdCopay
        rwCoPayRefund("IDPMTYPE") = CmPMType.Value
        rwCoPayRefund("CHECKNO") = TxCheck.Text.Trim
        rwCoPayRefund("REFUND") = TxAmount.Value
        DM.CoPayRefund.SaveRowById(rwCoPayRefund, CurID)
        ' After the row is saved, the balance for the co-pay given at construction is
        ' recalculated.
        DM.UpdateCoPayRefundBalance(IdCopay)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Drops the reference to the refund row when the window handle is destroyed.
        rwCoPayRefund = Nothing
    End Sub

End Class
