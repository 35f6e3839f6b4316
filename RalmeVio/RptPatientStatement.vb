' Builds a Telerik patient statement report, which can also be shown as an invoice, from a
' DataView carried in Params, with layout and wording set by the US and SI settings. The Params
' constructor stores the parameters and sets the header, title, due date and section visibility.
' NeedDataSource then binds oParams.dvData, so the report needs the Params constructor.
' Print_StatementFooter picks the footer message from how many days have passed since a reference
' date taken from the claims' payment and adjustment records.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class RptPatientStatement
    Inherits Telerik.Reporting.Report
    Sub New()
        InitializeComponent()
    End Sub
    Sub New(ByVal oParams As Params)
        Me.oParams = oParams
        InitializeComponent()
        ' A blank-header setting hides all four header text boxes at once.
        If US.LsStatIsBlankHeader Then
            TxHeader1.Visible = False
            TxHeader2.Visible = False
            TxHeader3.Visible = False
            TxHeader4.Visible = False
        End If
        ' Invoice mode changes only the title and the date caption; everything else stays the
        ' same.
        If US.LsIsInvoice Then
            TxSTATEMENT.Value = "INVOICE"
            TxSTATEMENT_DATE.Value = "Invoice Date:"
        End If
        TxStatementDate.Value = Date.Today.ToString("MM/dd/yyyy")
        ' Upon Receipt takes priority over a day offset. For example, an offset of 30 gives today
        ' plus 30 days. An offset of 0 leaves the due date box with its designer value.
        If SI.IsUponReceipt Then
            TxDueDate.Value = "Upon Receipt"
        Else
            If US.LsStatDueDateDays <> 0 Then TxDueDate.Value = Date.Today.AddDays(US.LsStatDueDateDays).ToString("MM/dd/yyyy")
        End If
        ' Hides the diagnosis group header and the adjustments group footer unless each is turned
        ' on.
        If Not (US.LsStatIsDiagnosis) Then groupHeaderSection.Visible = False
        If Not (US.LsStatIsAdjustments) Then groupFooterSection.Visible = False
    End Sub
    Private oParams As Params
#Region "Report Parameters"
    Public Class Params
        Implements IDisposable
        Public RepType As String = "Statements"
        Public dvData As DataView
        Public IsRecodTransaction As Boolean = False
        Public IsInterestRate As Boolean = False
        Public IsFilingFees As Boolean = False
        Private disposedValue As Boolean = False
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
            End If
            disposedValue = True
        End Sub
    End Class
#End Region
    Private Sub RptPatientStatement_NeedDataSource(sender As Object, e As EventArgs) Handles Me.NeedDataSource
        DataSource = oParams.dvData
        TxReturnTo.Value = SI.STMRETADDR.Trim
        ' The document name carries a timestamp down to the second.
        DocumentName = "MELVENIA_STATEMENTS_" & Date.Now.ToString("yyyy_MM_dd_hh_mm_ss")
    End Sub
    Private Sub Print_StatementFooter(IdPatient As Integer, sClaims As String)
        Dim BlnBlank As Boolean = True
        Dim Bln30 As Boolean = False
        Dim bln60 As Boolean = False
        Dim bln90 As Boolean = False
        Dim dtLastDate As DateTime
        ' sClaims is placed directly into the SQL IN list, so it must be a non-empty,
        ' comma-separated list of claim ids. Rows come back sorted by PNBDATE.
        Dim dvPaynAdj As DataView = DM.GetData("select * from PAYNADJ where IDCLAIMS in (" & sClaims & ") order by PNBDATE")
        Dim PaynAdjS As PaynAdjStatus = DM.GetPaynAdjStatus(dvPaynAdj)
        Dim p As System.TimeSpan
        Dim t As Integer = 0
        'find the latest date  of transaction that is NOT billing
        dtLastDate = System.DateTime.Today

        ' By default the reference date is the latest payment, or today when there are no records.
        If PaynAdjS.IsAnyRecord Then
            dtLastDate = PaynAdjS.d_PAYMENT_LAST
        Else
            dtLastDate = Date.Today
        End If

        ' If the patient was billed last and secondary billing exists, use the last patient
        ' billing. Otherwise use the later of the last payment and the first patient billing.
        If PaynAdjS.IsLast_BILLED_PATIENT_23 Then
            If PaynAdjS.Is_BILLED_SECONDARY_22 Then
                If PaynAdjS.IsLast_BILLED_PATIENT_23 Then
                    dtLastDate = PaynAdjS.d_BILLED_PATIENT_LAST
                Else
                    dtLastDate = PaynAdjS.d_BILLED_SECONDARY_LAST
                End If
            Else
                If PaynAdjS.d_PAYMENT_LAST > PaynAdjS.d_BILLED_PATIENT_FIRST Then
                    dtLastDate = PaynAdjS.d_PAYMENT_LAST
                Else
                    dtLastDate = PaynAdjS.d_BILLED_PATIENT_FIRST
                End If
            End If
        Else
            ' Secondary billed last, or primary billed without secondary, sets the date to today,
            ' which gives an age of 0. Secondary billing that was not last uses the first billing
            ' date.
            If PaynAdjS.IsLast_BILLED_SECONDARY_22 Then
                dtLastDate = System.DateTime.Today
            Else
                If PaynAdjS.Is_BILLED_SECONDARY_22 Then
                    dtLastDate = PaynAdjS.d_BILLED_FIRST
                End If
                If PaynAdjS.Is_BILLED_PRIMARY_21 Then
                    dtLastDate = PaynAdjS.d_BILLED_FIRST
                End If
                If PaynAdjS.Is_BILLED_PRIMARY_21 And Not PaynAdjS.Is_BILLED_SECONDARY_22 Then
                    dtLastDate = System.DateTime.Today
                End If
            End If

        End If
        p = DateTime.Today.Subtract(dtLastDate)
        t = p.Days
        ' A reference date in the future is clamped to an age of 0.
        If t < 0 Then t = 0
        BlnBlank = True
        Bln30 = False
        bln60 = False
        bln90 = False
        ' The buckets are checked in rising order, so the highest enabled one wins. For example,
        ' with 75 days and both 30 and 60 enabled, the 60 message is used. With 75 days and only
        ' 30 enabled, the 30 message is used. Exactly 30 days stays blank, because the test is
        ' strict.
        If t > 30 Then
            If SI.IS30DAYS Then
                BlnBlank = False
                Bln30 = True
                bln60 = False
                bln90 = False
            End If
        End If
        If t > 60 Then
            If SI.IS60DAYS Then
                BlnBlank = False
                Bln30 = False
                bln60 = True
                bln90 = False
            End If
        End If
        If t > 90 Then
            If SI.IS90DAYS Then
                BlnBlank = False
                Bln30 = False
                bln60 = False
                bln90 = True
            End If
        End If

        ' The blank-statement setting overrides any aging bucket.
        If US.LsStatIsBlank Then
            BlnBlank = True
            Bln30 = False
            bln60 = False
            bln90 = False
        End If
        ' Exactly one flag is true at this point, so exactly one footer message is assigned.
        If Not (Bln30 Or bln60 Or bln90) Then BlnBlank = True
        If BlnBlank Then
            TxFooterMsg.Value = SI.STMNTFTR
        End If
        If Bln30 Then
            TxFooterMsg.Value = SI.STMNTFTR30
        End If
        If bln60 Then
            TxFooterMsg.Value = SI.STMNTFTR60
        End If
        If bln90 Then
            TxFooterMsg.Value = SI.STMNTFTR90
        End If
        If SI.DetMess Then
        End If
    End Sub
End Class
