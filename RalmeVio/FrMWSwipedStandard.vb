' Takes a card track, an amount and stored merchant credentials, sends a swiped sale through the
' MerchantWARE TXRetail client, and shows the approval status, reference and authorization code.
' Construction and ReLoadData both go through LoadData. LoadData refreshes Main.SI, copies its
' three credential values into the text boxes and calls SetControls, which turns the payment
' controls on or off. The credentials change only through the edit dialog, and the form reloads
' after that.
Imports RalmeVio.MerchantWARE

Public Class FrMWSwipedStandard
    Inherits bsFormRf

    Dim strName As String
    Dim strKey As String
    Dim strSiteID As String
    Dim strAmount As String
    Dim IsEditCredentials As Boolean = False
    Dim strTrack As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

    Private Sub FormNew()

        Me.Text = "Add Swiped Credit Card Transaction"
        LoadData()
        SetControls()

    End Sub
    ''' <summary>
    ''' Main.SI.LoadData runs first so the text boxes get current values rather than those from the
    ''' previous load.
    ''' </summary>
    Private Sub LoadData()

        Call Main.SI.LoadData()
        Me.txtName.Text = Main.SI.CredentialName
        Me.txtKey.Text = Main.SI.CredentialKey
        Me.txtSiteId.Text = Main.SI.SiteId
        SetControls()

    End Sub
    Public Overrides Sub ReLoadData()

        LoadData()

    End Sub
    Private Sub SetControls()

        ' If any one of the three credentials is empty, the payment groups and the Sale button are
        ' locked and focus goes to the edit button. The credential boxes stay disabled in both
        ' branches.
        If Main.SI.CredentialName.Length = 0 Or Main.SI.CredentialKey.Length = 0 Or Main.SI.SiteId.Length = 0 Then
            Me.txtName.Enabled = False
            Me.txtKey.Enabled = False
            Me.txtSiteId.Enabled = False
            Me.GroupBox2.Enabled = False
            Me.GroupBox3.Enabled = False
            Me.btnSale.Enabled = False
            Me.BtEditCredentials.Focus()
        Else
            Me.txtName.Enabled = False
            Me.txtKey.Enabled = False
            Me.txtSiteId.Enabled = False
            Me.GroupBox2.Enabled = True
            Me.GroupBox3.Enabled = True
            Me.btnSale.Enabled = True
            Me.txtName.Focus()
        End If

    End Sub
    Private Sub btnSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSale.Click

        ' When the guard returns False, nothing is read from the form and no transaction is sent.
        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then
            Exit Sub
        End If

        strName = Me.txtName.Text
        strKey = Me.txtKey.Text
        strSiteID = Me.txtSiteId.Text
        strAmount = Me.txtAmount.Text
        strTrack = Me.txtTrack.Text
        Dim objTxRetail As New MerchantWARE.TXRetail
        Dim objRS As New MerchantWARE.RetailTransactionStatusInfo1
        ' If the call throws, the message is shown and objRS stays the freshly created instance,
        ' so the labels below are filled from that instance.
        Try
            objRS = objTxRetail.IssueSwipedSale(strName, strSiteID, strKey, "1", strAmount, strTrack, "")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.lblMessage.Text = objRS.ApprovalStatus
        Me.lblRefNum.Text = objRS.ReferenceID
        Me.lblAuthCode.Text = objRS.AuthCode

    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        Me.Close()

    End Sub

    Private Sub BtEditCredentials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEditCredentials.Click

        Dim frMWEC As New FrMWEditCredentials
        ' Only an OK result reloads, so cancelling leaves the shown credentials and control states
        ' as they were.
        If frMWEC.ShowDialog() = DialogResult.OK Then
            ReLoadData()
        End If

    End Sub
    Private Sub FrMWSwipedStandard_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' This runs after the form is displayed, so the track field ends up with focus whatever
        ' SetControls focused.
        txtTrack.Focus()

    End Sub
End Class
