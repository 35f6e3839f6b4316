' Hosts an embedded Gecko browser that loads a hosted card-payment page and keeps the outcome for
' the caller to read. The constructor stores the patient id and PAN. It disables paying when the
' outbound guard refuses or no client key is set. BtPay_Click registers a message listener, then
' navigates to the page with the key, amount and customer id in the query string. messageResponse
' turns the page's JSON message into a DataSet and fills the result fields that the read-only
' properties expose.
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.IO
Imports Newtonsoft.Json

Partial Public Class FrSlycePayForm
    Inherits bsFormRf

    Private IdPatient As Integer = 0
    Private PAN As String = ""
    Private _Amount As Decimal = 0
    Private _AuthCode As String = ""
    Private _RefNum As String = ""
    Private _IsOK As Boolean = False

    Public Sub New(ByVal _IdPatient As Integer, ByVal _PAN As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' If the guard refuses, the constructor returns before Gecko is initialised and before the
        ' patient id and PAN are stored, so only Close stays usable.
        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then
            BtPay.Enabled = False
            BtRefund.Enabled = False
            BtClose.Enabled = True
            Return
        End If

        ' The XPCOM runtime is loaded from a xulrunner folder under the process's current working
        ' directory, not the executable's folder.
        Gecko.Xpcom.Initialize(System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "xulrunner"))

        ' Add any initialization after the InitializeComponent() call.
        IdPatient = _IdPatient
        PAN = _PAN

        If SI.SlyceClientKey.Trim.Length = 0 Then
            BtPay.Enabled = False
            BtRefund.Enabled = False
            BtClose.Enabled = True
            MsgBox("No Client Key has been set up, please fill in your key before using this feature")
        End If
    End Sub

    Private Sub BtPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPay.Click
        If Not SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") Then Exit Sub
        ' All three buttons stay disabled until messageResponse runs, and it re-enables only
        ' Close.
        BtPay.Enabled = False
        BtRefund.Enabled = False
        BtClose.Enabled = False
        geckoWebBrowserSlyce.AddMessageEventListener("message", _
        Function(ByVal r As String) messageResponse(r))

        ' The amount goes through CStr, so its text follows the current culture's number format.
        Dim strlink As String = "https://slice.brirofen.com/?version=portal&key=" + SI.SlyceClientKey.Trim + "&amount=" + CStr(TxAmount.Value) + "&custid=" + PAN.ToString().Trim + "&swipe=yes"
        geckoWebBrowserSlyce.Navigate(strlink)
    End Sub
    Private Function messageResponse(ByVal response As String) As String
        ' A message whose text is a JavaScript object's default string form carries no data, so it
        ' only re-enables Close.
        If response <> "[object Object]" Then

            ' The JSON is wrapped under a root element named data and read into a DataSet, and the
            ' auth code and reference number are taken from the second row of the first table.
            Dim doc As XmlDocument = JsonConvert.DeserializeXmlNode(response, "data")
            Dim xR As StringReader = New StringReader(doc.OuterXml)
            Dim objDataSet As DataSet = New DataSet
            objDataSet.ReadXml(xR)
            If objDataSet Is Nothing Then Return ""
            _AuthCode = objDataSet.Tables(0).Rows(1)("authCode").ToString
            _RefNum = objDataSet.Tables(0).Rows(1)("RefNum").ToString

            ' The stored amount is the control's value when the message arrives, not a figure
            ' returned by the page.
            _Amount = TxAmount.Value
            _IsOK = True
        End If
        BtClose.Enabled = True
        Return ""
    End Function

    Public ReadOnly Property Amount() As Decimal
        Get
            Return _Amount
        End Get
    End Property

    Public ReadOnly Property RefNum() As String
        Get
            Return _RefNum
        End Get
    End Property

    Public ReadOnly Property AuthCode() As String
        Get
            Return _AuthCode
        End Get
    End Property

    Public ReadOnly Property IsOK() As Boolean
        Get
            Return _IsOK
        End Get
    End Property

    Private _IsRefund As Boolean = False
    Public ReadOnly Property IsRefund() As Boolean
        Get
            Return _IsRefund
        End Get
    End Property

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        Me.Close()
    End Sub
End Class
