''' <summary>
''' A form for keying in a credit card sale. It copies the stored credentials into read-only boxes
''' and enables the sale controls only when all three credentials are non-empty. A sale sends the
''' entered card data to the payment web service. On approval it stores the amount, reference and
''' auth code in public fields and sets DlgResult to OK for the caller to read. Editing credentials
''' reloads them, and choosing swipe switches to the swiped-card form.
''' </summary>
Public Class FrMWKeyed
    Inherits bsFormRf

    ''' <summary>
    ''' Stays at its default unless a sale is approved.
    ''' </summary>
    Public DlgResult As DialogResult
    Public Amount As Decimal
    Public RefNum As String
    Public AuthCode As String

    Private IsEditCredentials As Boolean = False

    Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
        ' Runs after InitializeComponent because FormNew writes to the controls it creates.
        FormNew()
	End Sub

    Private Sub FormNew()
        Text = "Add Keyed Credit Card Transaction"
        ' LoadData calls SetControls itself, after the credential boxes are filled.
        LoadData()
        SetControls()
    End Sub

    Private Sub SetControls()
        ' If any one of the three stored values is empty, everything but credential editing is
        ' disabled, and focus goes to that button.
        If SI.CredentialName.Length = 0 Or SI.CredentialKey.Length = 0 Or SI.SiteId.Length = 0 Then
            txtName.Enabled = False
            txtKey.Enabled = False
            txtSiteId.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            btnSale.Enabled = False
            btnRefund.Enabled = False
            BtEditCredentials.Focus()
        Else
            ' The credential boxes stay disabled in both branches, so only the edit dialog can
            ' change them.
            txtName.Enabled = False
            txtKey.Enabled = False
            txtSiteId.Enabled = False
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            btnSale.Enabled = True
            btnRefund.Enabled = True
            txtName.Focus()

        End If
    End Sub

    Private Sub btnSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSale.Click
        ' When the guard returns False, nothing is sent.
        If Not RalmeVio.SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then
            Return
        End If
        Dim mName As String = txtName.Text
        Dim mKey As String = txtKey.Text
        Dim mSiteId As String = txtSiteId.Text
        Dim mCardNumber As String = txtPAN.Text
        Dim mExpDate As String = txtExpDate.Text
        Dim mOrderNum As String = txtOrderNum.Text
        Dim mAvsStreet As String = txtStreet.Text
        Dim mAvsZip As String = txtZip.Text
        Dim mCvv2 As String = txtCVV.Text
        Dim mAmount As String = txtAmount.Text
        Dim wsRetailTX As New MerchantWARE.TXRetail
        Dim wsRtsi As New MerchantWARE.RetailTransactionStatusInfo1

        Try
            ' The customer name is fixed and the last argument is empty. An exception shows the
            ' message and leaves the labels and result fields unchanged.
            wsRtsi = wsRetailTX.IssueKeyedSale(mName, mSiteId, mKey, mOrderNum, mAmount, mCardNumber, mExpDate, "Test Customer", mAvsStreet, mAvsZip, mCvv2, "")
        Catch ex As Exception
            MsgBox("Error:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        ' Approval is detected by "APPROVED" appearing anywhere in the status. The amount comes
        ' from the service's string, not from txtAmount.
        If wsRtsi.ApprovalStatus.IndexOf("APPROVED") >= 0 Then
            Amount = Decimal.Parse(wsRtsi.Amount)
            RefNum = wsRtsi.ReferenceID
            AuthCode = wsRtsi.AuthCode
            DlgResult = Windows.Forms.DialogResult.OK
        End If
        ' The labels are filled for declined results as well.
        lblMessage.Text = wsRtsi.ApprovalStatus
        lblRefNum.Text = wsRtsi.ReferenceID
        lblAuthCode.Text = wsRtsi.AuthCode

    End Sub

    Private Sub btnRefund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefund.Click
        MsgBox(String.Format("This feature is not active in this version of {0}.", C_MED))

    End Sub

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtClose.Click
        Close()
        Dispose()
    End Sub

    Private Sub BtEditCredentials_Click(sender As System.Object, e As System.EventArgs) Handles BtEditCredentials.Click
        Dim dlg As New FrMWEditCredentials
        ' OK reloads the credentials, Abort also closes this form, and any other result leaves it
        ' as is.
        Dim Res As Windows.Forms.DialogResult = dlg.ShowDialog
        If Res = Windows.Forms.DialogResult.OK Then ReLoadData()
        If Res = Windows.Forms.DialogResult.Abort Then Close()
    End Sub

    Private Sub BtSwipe_Click(sender As System.Object, e As System.EventArgs) Handles BtSwipe.Click
        Me.Close()
        Dim dlg As New FrMWSwipedStandard
        dlg.ShowDialog()
    End Sub

    Private Sub LoadData()
        ' Refreshes SI before its values are copied into the boxes.
        SI.LoadData()
        txtName.Text = SI.CredentialName
        txtKey.Text = SI.CredentialKey
        txtSiteId.Text = SI.SiteId
        SetControls()
    End Sub

    Public Overrides Sub ReLoadData()
        LoadData()

    End Sub
End Class
