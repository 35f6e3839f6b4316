' Runs an encrypted swiped-card sale through the MerchantWARE retail service. Construction copies
' credentials from Main.SI into read-only boxes and enables the sale controls only when all three
' are set. Editing credentials in a dialog reloads them the same way, and a sale shows the
' approval status, reference ID and auth code.
Imports System.Data.SqlClient

Imports System.Data.OleDb

Imports MySql.Data.MySqlClient
Imports MySql.Data
Public Class FrMWSwipedEncrypted

    Private strName As String
    Private strKey As String
    Private strSiteID As String
    Private strAmount As String
    Private strTrack As String
    Private strTrack2 As String
    Private strKSN As String
    Private strMPData As String
    Private strMPStatus As String
    Dim IsEditCredentials As Boolean = False

#Region " CONSTRUCTOR "
    Public Sub New()
        
        InitializeComponent()
        FormNew()


    End Sub

#End Region
#Region " FORMNEW "
    ' Purpose: open a new form
    Private Sub FormNew()
        Me.Text = "Add Swiped Credit Card Transaction (Encrypted)"
        LoadData()
        SetControls()
    End Sub
#End Region


    ''' <summary>
    ''' Refreshes Main.SI before copying its values; it ends with SetControls, which FormNew then
    ''' calls a second time.
    ''' </summary>
    Private Sub LoadData()
        Main.SI.LoadData()
        txtName.Text = Main.SI.CredentialName
        txtKey.Text = Main.SI.CredentialKey
        txtSiteId.Text = Main.SI.SiteId
        SetControls()
    End Sub
    Public Overrides Sub ReLoadData()
        LoadData()
    End Sub
    Private Sub SetControls()
        ' One empty value disables the sale path and moves focus to the edit button. The
        ' credential boxes stay disabled in both branches, so they change only through the dialog.
        If Main.SI.CredentialName.Length = 0 Or Main.SI.CredentialKey.Length = 0 Or Main.SI.SiteId.Length = 0 Then
            txtName.Enabled = False
            txtKey.Enabled = False
            txtSiteId.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            btnSale.Enabled = False
            
            BtEditCredentials.Focus()
        Else
            txtName.Enabled = False
            txtKey.Enabled = False
            txtSiteId.Enabled = False
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            btnSale.Enabled = True
            txtName.Focus()
        End If
    End Sub

    Private Sub btnSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSale.Click
        ' The sale runs only when the guard allows outbound traffic; otherwise the click does
        ' nothing and the labels keep their earlier values.
        If SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then
        strName = txtName.Text
        strKey = txtKey.Text
        strSiteID = txtSiteId.Text
        strAmount = txtAmount.Text

        Dim CreditCardTransaction As New MerchantWARE.TXRetail
        Dim CreditCardTransactionStatus As New MerchantWARE.RetailTransactionStatusInfo1

        ' The call takes name, site ID, then key, which differs from the order the fields are read
        ' above.
        CreditCardTransactionStatus = CreditCardTransaction.IssueEncryptedSale(strName, strSiteID, strKey, "1", strAmount, strTrack2, strKSN, strMPData, strMPStatus, "Test Customer", "")
        lblMessage.Text = CreditCardTransactionStatus.ApprovalStatus
        lblRefNum.Text = CreditCardTransactionStatus.ReferenceID
        lblAuthCode.Text = CreditCardTransactionStatus.AuthCode
        End If

    End Sub


    Private Sub swiped_encrypted_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
#Region " BtClose "

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
    Private Sub BtEditCredentials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEditCredentials.Click
        Dim ED As New FrMWEditCredentials()
        ' Only an OK result reloads, so a cancelled edit leaves the credentials and control states
        ' unchanged.
        If ED.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If
    End Sub
#End Region


End Class
