' Builds the data for a Telerik transactions report and the shared totals that its expressions
' call. The constructor copies the chosen options into report parameters and header text boxes.
' LoadData runs when GetReport is read and again when NeedDataSource fires. It fills the shared
' views and makes dv the report's data source. The Shared Get functions then sum over dv or
' dv_YTD, so they depend on a LoadData call having run before them. Because these views are
' Shared, every instance of the class reads whichever views were loaded last.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing

Partial Public Class RptTransactions : Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' The controls are declared WithEvents so that event handlers can bind to them through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents TextBox66 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox67 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox68 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox69 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox70 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox71 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox72 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox73 As Telerik.Reporting.TextBox
    Friend WithEvents Panel1 As Telerik.Reporting.Panel
    Friend WithEvents TextBox74 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox75 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox76 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox77 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox78 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox79 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox80 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox81 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox84 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox85 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox86 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox87 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox88 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox89 As Telerik.Reporting.TextBox
    Friend WithEvents Shape1 As Telerik.Reporting.Shape
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox33 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox35 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox36 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox38 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox39 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox82 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox83 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox90 As Telerik.Reporting.TextBox
    Friend WithEvents groupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents groupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents TextBox91 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox92 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox93 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox94 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox95 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox96 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox97 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox98 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox99 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox100 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox101 As Telerik.Reporting.TextBox

#Region " Data Routines "
    ''' <summary>
    ''' One view shared by all instances: it is both the report's DataSource and the input for every
    ''' non-YTD total below.
    ''' </summary>
    Private Shared dv As DataView
    Private Shared dv_YTD As DataView
    Private Shared dvCopay_YTD As DataView
    Private Shared oParams As RptParams
    Private Shared IdPatient As Integer
#Region " Properties "
    ''' <summary>
    ''' Each read reloads the data and then returns this same instance, so reading it twice queries
    ''' twice.
    ''' </summary>
    Public ReadOnly Property GetReport() As Telerik.Reporting.Report
        Get
            Me.LoadData()
            Return Me
        End Get
    End Property
#End Region
#Region "Routines"

    ''' <summary>
    ''' oParams is stored before any parameter or header is set, because LoadData and the shared
    ''' functions read it later through the static field.
    ''' </summary>
    Public Sub New(ByVal o As RptParams)
        oParams = o
        Me.InitializeComponent()
        Me.ReportParameters("IsYTD").Value = o.IsIncludeYTD
        ' Report types other than Detail all map to ISDETAIL = False.
        If (o.ReportType = Reports.ReportType.Detail) Then
            Me.ReportParameters("ISDETAIL").Value = True
        Else
            Me.ReportParameters("ISDETAIL").Value = False
        End If

        If (o.IsIncludeChargesDetails) Then
            Me.ReportParameters("IncludeChargesDetails").Value = True
        Else
            Me.ReportParameters("IncludeChargesDetails").Value = False
        End If

        'Add parameters for header
        Me.TxFrom.Value = oParams.ReportFrom.ToString()
        Me.TxTo.Value = oParams.ReportTo.ToString()
        Me.TxProvider.Value = oParams.ProviderName.Trim()
        Me.TxFacility.Value = oParams.FacilityName.Trim()
        Me.TxInsur.Value = oParams.InsurName.Trim()
        Me.TxPatGroup.Value = oParams.PatGroupName.Trim()
    End Sub

    Private Sub RptTransactions_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource
        Me.LoadData()
    End Sub

    ''' <summary>
    ''' The YTD views are cleared when YTD is off, so the YTD totals cannot read views left over
    ''' from an earlier YTD run.
    ''' </summary>
    Private Sub LoadData()
        GetData()
        Me.GetCredit()
        If CBool(Me.ReportParameters("IsYTD").Value) = True Then
            Me.LoadData_YTD()
        Else
            dv_YTD = Nothing
            dvCopay_YTD = Nothing
        End If
        Me.DataSource = dv
    End Sub

    ''' <summary>
    ''' Gathers a claim's modifier codes from all four modifier slots of its transactions. It drops
    ''' nulls and duplicates and joins them with GROUP_CONCAT's default comma, in no order that the
    ''' query fixes. Claim 0 returns an empty string without querying. For example, slot 1 codes 25
    ''' and 59 plus slot 2 code 25 give "25" and "59" once each.
    ''' </summary>
    Public Shared Function GetModifiersbyIdClaim(idClaim As Integer) As String
        If idClaim = 0 Then
            Return ""
        End If

        Dim cmd As String = "" & _
        "SELECT GROUP_CONCAT(MODIFS2.CODE) " & _
        "FROM (SELECT DISTINCT(CODE) FROM ( " & _
    "SELECT M.CODE " & _
    "FROM TRANSACT T LEFT JOIN MODIFIER M ON M.ID = T.IDMODIF1 " & _
    "WHERE T.IDCLAIMS = " & idClaim & " " & _
    "UNION ALL " & _
    " SELECT M.CODE " & _
    "FROM TRANSACT T LEFT JOIN MODIFIER M ON M.ID = T.IDMODIF2 " & _
    "WHERE T.IDCLAIMS = " & idClaim & " " & _
    "UNION ALL " & _
    " SELECT M.CODE " & _
    "FROM TRANSACT T LEFT JOIN MODIFIER M ON M.ID = T.IDMODIF3 " & _
    "WHERE T.IDCLAIMS = " & idClaim & " " & _
    "UNION ALL " & _
    " SELECT M.CODE " & _
    "FROM TRANSACT T LEFT JOIN MODIFIER M ON M.ID = T.IDMODIF4 " & _
    "WHERE T.IDCLAIMS = " & idClaim & " " & _
    ") MODIFS  WHERE CODE IS NOT NULL) MODIFS2"
        Return DM.GetDataFieldString(cmd).Trim
    End Function

    ''' <summary>
    ''' Joins the claim's trimmed procedure codes with ", ", largest units first. A with 2 units and
    ''' B with 5 units give "B, A". Claim 0 returns an empty string without querying.
    ''' </summary>
    Public Shared Function GetProcsByIdClaim(idClaim As Integer) As String
        If idClaim = 0 Then
            Return ""
        End If

        Dim cmd As String = "" &
        "SELECT " &
        "GROUP_CONCAT(trim(p.code) order by t.unitsdays desc separator ', ') as procs " &
        "FROM transact t left join proccode p on p.id = t.IDPROCCODE " &
        "WHERE t.IDCLAIMS = " & idClaim
        Return DM.GetDataFieldString(cmd)
    End Function

    ''' <summary>
    ''' Unlike the two functions above, there is no guard for claim 0, so the sum is always queried.
    ''' </summary>
    Public Shared Function GetUnitsByIdClaim(ByVal idClaim As Integer) As System.Decimal
        Dim cmd As String = "" & _
        "SELECT sum(t.UNITSdays) " & _
        "FROM transact t WHERE t.IDCLAIMS = " & idClaim.ToString()
        Return DM.GetDataFieldDec(cmd)
    End Function

    Public Shared Function GetBalance(IdPatient As Integer) As Decimal
        Dim dvFiltered = New DataView
        ' ToTable(True, ...) keeps only distinct claim/patient/balance rows, so a claim's balance
        ' that repeats on three transaction rows is counted once. A claim with balance 40 on three
        ' rows adds 40, not 120.
        Return CDec(dv.ToTable(True, "IDCLAIMS", "IDPATIENT", "BALANCE").DefaultView.ToTable().Compute("SUM(BALANCE)", "IDPATIENT = " & IdPatient.ToString()))
    End Function

    ''' <summary>
    ''' Sorting by IDCLAIMS puts each claim's rows next to each other, so each billed claim's
    ''' TOTALCHARG is added only once. This also changes the Sort of the shared view the report uses
    ''' as its data source. Billed rows claim 5 (100), claim 5 (100), claim 7 (50) give 150.
    ''' </summary>
    Public Shared Function GetTotalCharge() As Decimal
        dv.Sort = "[IDCLAIMS]"

        Dim TotalCharg As Decimal = 0
        Dim lastBilledClaim As Integer? = Nothing
        For i As Integer = 0 To dv.Count - 1 Step 1
            If CInt(dv(i)("PNBTYPE")) = CN_BILLED_2 Then
                If i = 0 Then
                    TotalCharg = CDec(dv(i)("TOTALCHARG"))
                    lastBilledClaim = CInt(dv(i)("IDCLAIMS"))
                ElseIf Not lastBilledClaim.HasValue OrElse CInt(dv(i)("IDCLAIMS")) <> lastBilledClaim.Value Then
                    TotalCharg = TotalCharg + CDec(dv(i)("TOTALCHARG"))
                    lastBilledClaim = CInt(dv(i)("IDCLAIMS"))
                End If
            End If
        Next
        Return TotalCharg
    End Function
    Public Shared Function GetTotalCharge_YTD() As Decimal
        Return GetDataViewSum_YTD(dv_YTD, "SUM(TOTALCHARG)", " (PNBTYPE = " & CN_BILLED_2 & ")")
    End Function
#Region " Charges Payments Routines "
    Public Shared Function GetTotalPayments() As Decimal
        Dim dvFiltered = New DataView
        ' Counts payment, copay and deductible-payment rows, but only those whose IDCOPAY is 0.
        Dim oPayment As Object = dv.ToTable().Compute("SUM(AMOUNT)", " (PNBTYPE = " & CN_PAYMENT_1 & " OR PNBTYPE =" & CN_COPAY_5 & " OR PNBTYPE = " & CN_DEDUCTIBLE_PAYMENT_9 & " ) and IDCOPAY = 0 ")

        ' Compute returns DBNull when no row matches the filter, which is reported as 0.
        If TypeOf (oPayment) Is DBNull Then
            Return 0
        Else
            Return CDec(oPayment)
        End If
    End Function
    Public Shared Function GetTotalPayments_YTD() As Decimal
        ' Unlike GetTotalPayments, the YTD total counts only CN_PAYMENT_1 rows.
        Return GetDataViewSum_YTD(dv_YTD, "SUM(AMOUNT)", " PNBTYPE = " & CN_PAYMENT_1 & " and IDCOPAY = 0 ")
    End Function
    Public Shared Function GetTotalAdjustments() As Decimal
        Dim dvFiltered = New DataView
        Dim oAdjustments As Object = dv.ToTable().Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_ADJUSTMENTS_3)

        If TypeOf (oAdjustments) Is DBNull Then
            Return 0
        Else
            Return CDec(oAdjustments)
        End If
    End Function
    Public Shared Function GetTotalAdjustments_YTD() As Decimal
        Return GetDataViewSum_YTD(dv_YTD, "SUM(AMOUNT)", " PNBTYPE = " & CN_ADJUSTMENTS_3)
    End Function
#End Region

#Region " Refunds Routines "
    Public Shared Function GetTotalRefunds() As Decimal
        Dim dvFiltered = New DataView
        Dim oRefund As Object = dv.ToTable().Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_REFUND_4)

        If TypeOf (oRefund) Is DBNull Then
            Return 0
        Else
            ' Math.Abs reports refunds as a positive amount whatever sign they are stored with, so
            ' GetGrandTotal can subtract them.
            Return Math.Abs(CDec(oRefund))
        End If
    End Function
    Public Shared Function GetTotalRefunds_YTD() As Decimal
        Return Math.Abs(GetDataViewSum_YTD(dv_YTD, "SUM(AMOUNT)", " PNBTYPE = " & CN_REFUND_4))
    End Function
#End Region

    Public Shared Function GetTotalInterestRate() As Decimal
        Dim dvFiltered = New DataView
        Dim oInterest_Rate As Object = dv.ToTable().Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_INTEREST_RATE_11)

        If TypeOf (oInterest_Rate) Is DBNull Then
            Return 0
        Else
            Return CDec(oInterest_Rate)
        End If
    End Function
    Public Shared Function GetTotalFilingFee() As Decimal
        Dim dvFiltered = New DataView
        Dim oFilingFee As Object = dv.ToTable().Compute("SUM(AMOUNT)", " PNBTYPE = " & CN_FILING_FEE_12)

        If TypeOf (oFilingFee) Is DBNull Then
            Return 0
        Else
            Return CDec(oFilingFee)
        End If
    End Function
    Public Shared Function GetGrandTotal() As Decimal
        ' Payments 200, refunds 30 and credit received 10 give 180.
        Return (GetTotalPayments() - GetTotalRefunds() + GetTotalCreditReceived())
    End Function

    Public Shared Function GetGrandTotal_YTD() As Decimal
        ' Built like GetGrandTotal, but from the YTD totals, which read dv_YTD.
        Return (GetTotalPayments_YTD() - GetTotalRefunds_YTD() + GetTotalCreditReceived_YTD())
    End Function
#End Region
#End Region

End Class
