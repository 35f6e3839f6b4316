' Reads an electronic remittance file built from X12 835-style segments, where segments end with
' "~" and fields are split by "*", and posts its payments and adjustments. GetGeneralData reads
' the header for the payment total and date, the check number, the payer and the provider, and
' stores them in the class fields. GetClaimsData walks the segments in file order and builds an
' epClaim list. Each SVC, DTM and CAS segment attaches to the most recently added claim and
' service line, and each line is matched to a stored transaction through GetRowTransact.
' SavePayAndAdj then writes payment, adjustment and optional patient-responsibility rows per
' claim, using PaymentDate, CheckNo and PaymentTotal from the header pass, so GetGeneralData has
' to run first. Problems are collected in arrErrors instead of stopping the run.
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Public Class EP_Clearinghouse
    ''' <summary>
    ''' Starts at the language's base date; the same literal marks "no date yet" in GetClaimsData
    ''' and GetRowTransact, so keep them in step if it changes.
    ''' </summary>
    Public PaymentDate As Date = #12/30/1899#
    ''' <summary>
    ''' IdInsur is not reset when GetGeneralData starts, so on a reused instance a value from an
    ''' earlier file skips the payer name and address fallback.
    ''' </summary>
    Public IdInsur As Integer = 0
    Public IdProvider As Integer = 0
    Public CheckNo As String = ""
    Public PaymentTotal As Double = 0.0
    ''' <summary>
    ''' Shared error log for every method here. It is cleared only when the object is built, so
    ''' messages from the header pass, the claim pass and the save pass accumulate together.
    ''' </summary>
    Public arrErrors As New ArrayList
    Private rwInsur As DataRow = Nothing
    Private rwProv As DataRow = Nothing
    Private TaxId As String = ""
    Private NPI As String = ""
    ''' <summary>
    ''' Holds the TAXID condition, with its trailing AND, that is put in front of the PROVIDER test
    ''' in the provider lookup.
    ''' </summary>
    Private ProvNPIorTAXID As String = ""
    ''' <summary>
    ''' When True, SavePayAndAdj adds a patient-responsibility adjustment row for each claim with a
    ''' positive patient amount.
    ''' </summary>
    Public IsWriteOffBalance As Boolean = False
    ''' <summary>
    ''' Written as text into IDPAYTYPE on the patient-responsibility row only.
    ''' </summary>
    Public IdPayType As Integer = 0
    Public IsCopayBalance As Boolean = False
    Private Lines As Integer = 0
    Private Sections As Integer = 0
    ''' <summary>
    ''' Set by GetClaimsData from the table ERA_LoadFileEP returns; the loop there reads its
    ''' underlying table rows in load order.
    ''' </summary>
    Private dtFileSections As DataView
    Private dsData1 As DataTable
    Private dvData1 As DataView
    Private IsDataLoaded As Boolean = False
    Public Sub New()
        arrErrors.Clear()
    End Sub
    ''' <summary>
    ''' Doubles backslashes and single quotes so a file value can be placed between single quotes in
    ''' the SQL built below. For example, it's becomes it''s. Backslashes are doubled first, so the
    ''' quotes added in the second step are not doubled again.
    ''' </summary>
    Private Shared Function SqlQuote(ByVal value As String) As String
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Single pass over the whole file that fills the header fields. It returns False if any part
    ''' failed, but it keeps scanning after a failure so that every problem reaches arrErrors.
    ''' </summary>
    Public Function GetGeneralData(ByVal fullFileName As String) As Boolean
        Dim res As Boolean = True
        Dim reader As StreamReader
        Dim s As String
        Dim wSegments As String()
        Dim i As Integer
        Dim wFields As String()
        Dim PayerName As String = ""
        Dim PayerAddress As String = ""
        ' The row references are cleared so a failed lookup in this file cannot leave the previous
        ' file's payer or provider behind.
        rwProv = Nothing
        rwInsur = Nothing

        Try
            reader = New StreamReader(fullFileName)
            If Not reader Is Nothing Then
                s = reader.ReadToEnd()
                Dim Code As String = ""
                ' CRLF and LF are removed before splitting, so a segment broken across lines is
                ' joined back together. Splitting on "~" leaves a trailing empty entry, whose code
                ' matches no Case.
                wSegments = s.Replace(vbCrLf, "").Replace(vbLf, "").Split("~")
                For i = 0 To wSegments.Length - 1
                    wFields = wSegments(i).Trim().Split("*")
                    If wFields.Length = 0 Then
                        Continue For
                    End If
                    Code = wFields(0)
                    Select Case Code
                        Case "BPR"
                            Try
                                ' Field 2 holds the total amount. Field 16 holds the payment date
                                ' as yyyyMMdd: characters 0-3 give the year, 4-5 the month and 6-7
                                ' the day. A short or non-numeric field throws and is caught here.
                                PaymentTotal = CDbl(wFields(2))
                                PaymentDate = New Date(CInt(wFields(16).Substring(0, 4)),
                                                       CInt(wFields(16).Substring(4, 2)),
                                                       CInt(wFields(16).Substring(6, 2)))
                            Catch ex As Exception
                                arrErrors.Add("Payment amount or date of payment is invalid")
                                res = False
                            End Try
                        Case "TRN"
                            Try
                                ' Only a missing field 2 throws here. That problem goes to a
                                ' message box instead of arrErrors, although it still makes the
                                ' result False.
                                CheckNo = wFields(2)
                            Catch ex As Exception
                                MsgBox("Check # is missing or invalid", MsgBoxStyle.Exclamation, "Electronic Payment")
                                res = False
                            End Try
                        Case "REF"
                            ' A 2U reference carries the payer identifier. It is matched first
                            ' against INSUR.IDENTIF and then against CHOUSEID. If neither matches,
                            ' the thrown exception turns into an arrErrors entry, and IdInsur
                            ' keeps its earlier value.
                            If wFields(1).Equals("2U") Then
                                Try
                                    rwInsur = DM.GetFirstRow("INSUR WHERE TRIM(UPPER(IDENTIF)) ='" + SqlQuote(wFields(2)) + "' ORDER BY IDENTIF")
                                    If rwInsur Is Nothing Then
                                        rwInsur = DM.GetFirstRow("INSUR WHERE TRIM(UPPER(CHOUSEID)) ='" + SqlQuote(wFields(2)) + "' ORDER BY CHOUSEID")
                                    End If
                                    If rwInsur Is Nothing Then
                                        Throw New Exception()
                                    End If
                                    IdInsur = CInt(rwInsur("ID"))
                                Catch ex As Exception
                                    arrErrors.Add("Payer ID " + wFields(2) + " is missing or invalid")
                                    res = False
                                End Try
                            End If
                            ' A TJ reference supplies the tax id. A later N1*PE with FI overwrites
                            ' it, because the last value read before the first LX wins.
                            If wFields(1).Equals("TJ") Then
                                TaxId = wFields(2)
                            End If
                        Case "N1"
                            ' For the payee (PE), qualifier FI in field 3 means field 4 is a tax
                            ' id; any other qualifier makes field 4 the NPI.
                            If wFields(1).Equals("PE") Then
                                If wFields(3).Equals("FI") Then
                                    TaxId = wFields(4)
                                Else
                                    NPI = wFields(4)
                                End If
                            End If
                            If wFields(1).Equals("PR") Then
                                PayerName = wFields(2)
                            End If
                        Case "N3"
                            ' Every non-empty N3 overwrites PayerAddress, so the value kept is the
                            ' last N3 in the file, not only the one that follows the payer N1.
                            If wFields(1).Length > 0 Then
                                PayerAddress = wFields(1)
                            End If
                        Case "LX"
                            ' The provider is looked up once, at the first LX segment, because by
                            ' then the header N1/REF segments that set TaxId and NPI have been
                            ' read. Later LX segments are skipped. A tax id, when present, takes
                            ' priority over the NPI.
                            If wFields(1).Equals("1") Then
                                Try
                                    If TaxId.Length = 0 And NPI.Length = 0 Then
                                        Throw New Exception()
                                    End If
                                    If TaxId.Length > 0 Then
                                        ProvNPIorTAXID = "TAXID='" + SqlQuote(TaxId) + "' AND "
                                        ' The condition becomes TAXID='...' AND PROVIDER, so only
                                        ' rows whose PROVIDER column tests true qualify, and the
                                        ' lowest ID wins.
                                        rwProv = DM.GetFirstRow("PHYS WHERE " + ProvNPIorTAXID + " PROVIDER ORDER BY ID")
                                    Else
                                        rwProv = GetProviderByNPI(NPI)
                                    End If
                                    If rwProv Is Nothing Then
                                        Throw New Exception()
                                    End If
                                    IdProvider = CInt(rwProv("ID"))
                                Catch ex As Exception
                                    arrErrors.Add("Provider TaxID or NPI is missing or invalid")
                                    res = False
                                End Try
                            End If
                    End Select
                Next
            End If
        Catch ex As IOException
            MsgBox("File " + fullFileName + " is locked by another application. Please try later.", MsgBoxStyle.Exclamation, "ViewEB")
            Return False
        Catch ex As UnauthorizedAccessException
            MsgBox("It is impossible to open " + fullFileName + " file due to security or I/O error.", MsgBoxStyle.Exclamation, "ViewEB")
            Return False
        Finally
            If Not reader Is Nothing Then
                reader.Dispose()
            End If
        End Try
        ' Fallback when no 2U reference matched: the payer N1 name is compared to INSUR.NAME, and
        ' then the last N3 address to INSUR.ADDRESS, both trimmed and upper-cased. A miss leaves
        ' IdInsur at 0 without adding to arrErrors.
        If IdInsur = 0 Then
            Try
                rwInsur = DM.GetFirstRow("INSUR WHERE TRIM(UPPER(NAME)) ='" + SqlQuote(PayerName.Trim.ToUpper) + "'")
                If rwInsur Is Nothing Then
                    rwInsur = DM.GetFirstRow("INSUR WHERE TRIM(UPPER(ADDRESS)) ='" + SqlQuote(PayerAddress.Trim.ToUpper) + "'")
                End If
                If Not rwInsur Is Nothing Then
                    IdInsur = CInt(rwInsur("ID"))
                End If
            Catch ex As Exception
                tr(ex.Message)
            End Try
        End If
        Return res
    End Function
    ''' <summary>
    ''' The first provider whose rendering or billing NPI is this N1*PE NPI; Nothing when none is.
    ''' </summary>
    Private Function GetProviderByNPI(ByVal sNPI As String) As DataRow
        Dim dt As New DataTable
        ' The NPI is bound as a parameter and compared to both PROVNPI and BILLNPI. ORDER BY ID
        ' LIMIT 1 makes the lowest-ID match the one returned.
        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT * FROM PHYS WHERE (PROVNPI = @NPI OR BILLNPI = @NPI) AND PROVIDER ORDER BY ID LIMIT 1", DM.GetConnection())
            cmd.Parameters.AddWithValue("@NPI", sNPI)
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        ' An empty result gives Nothing, which GetGeneralData turns into its provider error.
        If dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)
    End Function
    ''' <summary>
    ''' Builds the claim list from the segments in file order. lIsWriteOff decides whether PR
    ''' adjustments are recorded on the service lines.
    ''' </summary>
    Public Function GetClaimsData(ByVal fullFileName As String, ByVal lIsWriteOff As Boolean) As epClaim
        Dim Claims As New epClaim
        Dim sCode As String
        Dim wArr As String()
        Dim ServiceFrom As Date = #12/30/1899#
        dtFileSections = ERA_LoadFileEP(fullFileName).DefaultView
        LoadTransactionData(fullFileName)
        For Each rw As DataRow In dtFileSections.Table.Rows
            ' COL2 is used as the segment code and COL4 as the raw segment text. The text is
            ' trimmed, its "~" terminator is stripped, and it is split on "*", so wArr(0) is the
            ' code again.
            sCode = CStr(rw("COL2")).Trim
            wArr = CStr(rw("COL4")).Trim.Trim("~").Split("*")
            Select Case sCode
                Case "CLP"
                    Try
                        ' The claim is added before any field is parsed. A claim that fails here
                        ' still stays in the list, marked IsError, and later segments attach to
                        ' it.
                        Claims.AddClaim()
                        ' The account number is cut at the first "/" or, failing that, the first
                        ' space, but only when the separator is not the first character. For
                        ' example, A100/7 and A100 X both become A100.
                        If (wArr(1).IndexOf("/") > 0) Then
                            wArr(1) = wArr(1).Substring(0, (wArr(1).IndexOf("/")))
                        ElseIf (wArr(1).IndexOf(" ") > 0) Then
                            wArr(1) = wArr(1).Substring(0, (wArr(1).IndexOf(" ")))
                        End If
                        Claims.ItemLast.PatPAN = wArr(1)
                        Claims.ItemLast.IdPat = DM.Patient.GetIdByPAN(wArr(1))
                        ' An unknown account number throws so the claim is flagged. A later NM1*QC
                        ' can still fill IdPat by patient name, but IsError stays True.
                        If Claims.ItemLast.IdPat = 0 Then
                            Throw New Exception()
                        End If
                        Claims.ItemLast.ClaimStatus = GetClaimStatus(wArr(2))       'CLAIM STATUS CODE
                        Claims.ItemLast.ClaimStatusCode = wArr(2)
                        'Description of Codes: 1=Processed as Primary, 2=Processed as Secondary,    (Nonconforming Value)
                        'Pa3=Processed as Tertiary, 4=Denied, 5=Pended, 10=Received but NOT being
                        'processed at this time, 13=Suspended, 15=Suspended, 16=Denied, 17=Suspended-Pending review,
                        Claims.ItemLast.TotChrg = CDec(wArr(3))         'Total Charges
                        ' Field 5 (patient responsibility) may be empty and then counts as 0. If
                        ' the segment is shorter than that, wArr(5) throws and the claim is
                        ' flagged.
                        Claims.ItemLast.AmtPaid = CDec(wArr(4))         'Total Payments
                        If (wArr(5).Equals("")) Then
                            Claims.ItemLast.AmtPatResponsibilty = 0
                        Else
                            Claims.ItemLast.AmtPatResponsibilty = CDec(wArr(5))
                        End If
                        ' The claim adjustment is whatever is neither paid nor owed by the
                        ' patient. For example, charges 100, paid 60 and patient 15 give 25.
                        Claims.ItemLast.AmtAdjustment = Claims.ItemLast.TotChrg - Claims.ItemLast.AmtPaid - Claims.ItemLast.AmtPatResponsibilty
                    Catch ex As Exception
                        Claims.ItemLast.ErrorsList.Add("Error in patient, PAN: " + wArr(1))
                        Claims.ItemLast.IsError = True
                        arrErrors.Add("Error in patient, PAN: " + wArr(1))
                    End Try
                Case "NM1"
                    If wArr(1).Equals("TT") Then
                        Claims.ItemLast.NextPayerName = wArr(3)         'Payer name
                        Dim nextPayerIdValue As Integer
                        ' The next payer id is stored only when field 9 exists and parses as an
                        ' integer; otherwise only the name is kept.
                        If wArr.Length > 9 AndAlso Integer.TryParse(wArr(9), nextPayerIdValue) Then
                            Claims.ItemLast.NextPayerId = nextPayerIdValue
                        End If
                    End If
                    If wArr(1).Equals("QC") Then
                        If wArr(2).Equals("1") Then
                            If Claims.ItemLast.IdPat = 0 Then
                                ' Fallback match on trimmed, upper-cased last name (field 3) and
                                ' first name (field 4), used only when the CLP account lookup
                                ' failed. Its ID and PAN replace the claim's values.
                                Dim dPat As DataRow = DM.GetDataRow($"SELECT ID,PAN from PATIENT1 WHERE trim(upper(LASTNAME)) = '{SqlQuote(wArr(3))}' and trim(upper(FIRSTNAME))= '{SqlQuote(wArr(4))}'")
                                If Not dPat Is Nothing Then
                                    Claims.ItemLast.IdPat = CInt(dPat("ID"))
                                    Claims.ItemLast.PatPAN = CStr(dPat("PAN"))
                                End If
                            End If
                        End If
                    End If
                Case "SVC"
                    Try
                        Dim arr() As String = New String() {}
                        ' The composite procedure field is split on the first separator it
                        ' contains (":", ">" or "^"), and the code is taken from the second part,
                        ' as in HC:99213 giving 99213. If none of them appears, arr stays empty,
                        ' arr(1) throws, and the line error is recorded.
                        If (wArr(1).IndexOf(":") > 0) Then
                            arr = wArr(1).Split(":")
                        ElseIf (wArr(1).IndexOf(">") > 0) Then
                            arr = wArr(1).Split(">")
                        ElseIf (wArr(1).IndexOf("^") > 0) Then
                            arr = wArr(1).Split("^")
                        End If
                        Dim unity As Decimal
                        If wArr.Length > 5 Then
                            ' An empty units field is treated as 1. unity is the charge per unit,
                            ' for example 120 over 3 units gives 40.
                            If wArr(5) = "" Then
                                wArr(5) = 1.ToString
                            End If
                            unity = CDec(wArr(2)) / CDec(wArr(5))
                            Claims.ItemLast.AddSVC()
                            Claims.ItemLast.SVC.ItemLast.ProcCode = arr(1)          'Service code
                            Claims.ItemLast.SVC.ItemLast.TotChrg = CDec(wArr(2))    'Line item charge
                            Claims.ItemLast.SVC.ItemLast.AmtPaid = CDec(wArr(3))    'Payment charge
                        Else
                            unity = CDec(wArr(2))
                            Claims.ItemLast.AddSVC()
                            Claims.ItemLast.SVC.ItemLast.ProcCode = arr(1)          'Service code
                            Claims.ItemLast.SVC.ItemLast.TotChrg = CDec(wArr(2))    'Line item charge
                            Claims.ItemLast.SVC.ItemLast.AmtPaid = CDec(wArr(3))    'Payment charge
                        End If
                    Catch ex As Exception
                        Claims.ItemLast.ErrorsList.Add("Error in service line (SVC): " + wArr(1))
                        Claims.ItemLast.IsError = True
                        arrErrors.Add("Error in service line (SVC): " + wArr(1))
                    End Try
                ' Dates are read as yyyyMMdd from field 2. Codes 472 set the current service
                ' line's date, 232/150 set the claim's start date, and 233/151 set its end date.
                Case "DTM"
                    Select Case wArr(1).Trim
                        Case "472"                      'Service Date procedure
                            Try
                                ' A 472 date belongs to the most recent SVC, so it has to follow
                                ' that SVC in the file.
                                Dim DOS As New Date(CInt(wArr(2).Substring(0, 4)), CInt(wArr(2).Substring(4, 2)), CInt(wArr(2).Substring(6, 2)))
                                Claims.ItemLast.SVC.ItemLast.DOS = DOS
                                ' The claim DOS takes the first line date only while it still
                                ' holds the default date, so a claim-level 232/150 date already
                                ' read is kept.
                                If Claims.ItemLast.DOS = #12/30/1899# Then
                                    Claims.ItemLast.DOS = Claims.ItemLast.SVC.ItemLast.DOS
                                End If
                                ' The line is matched to a stored transaction by patient,
                                ' procedure code, and this date used as both from and to.
                                Dim TransactRow As DataRow = GetRowTransact(Claims.ItemLast.IdPat, Claims.ItemLast.SVC.ItemLast.ProcCode, DOS, DOS)
                                If TransactRow Is Nothing Then
                                    Claims.ItemLast.ErrorsList.Add("Transaction row not found. PAN: " + Claims.ItemLast.PatPAN + vbNewLine _
                                                                   + "procedure code: " + Claims.ItemLast.SVC.ItemLast.ProcCode + ", Claim Status : " + Claims.ItemLast.ClaimStatus.ToString)
                                    Claims.ItemLast.IsError = True
                                    arrErrors.Add("Transaction row not found. PAN: " + Claims.ItemLast.PatPAN + vbNewLine _
                                                  + "procedure code: " + Claims.ItemLast.SVC.ItemLast.ProcCode + ", Claim Status : " + Claims.ItemLast.ClaimStatus.ToString)
                                Else
                                    Claims.ItemLast.SVC.ItemLast.IdTransact = CInt(TransactRow("ID"))
                                    ' The first matched line sets the claim's IdClaim. Every later
                                    ' line must point to the same claim, or the claim is flagged.
                                    If Claims.ItemLast.IdClaim = 0 Then
                                        Claims.ItemLast.IdClaim = CInt(TransactRow("IDCLAIMS"))
                                    Else
                                        If Claims.ItemLast.IdClaim <> CInt(TransactRow("IDCLAIMS")) Then
                                            Claims.ItemLast.ErrorsList.Add("IdClaim for the service line does not match." + vbNewLine + "patient PAN: " + Claims.ItemLast.PatPAN)
                                            Claims.ItemLast.IsError = True
                                            arrErrors.Add("IdClaim for the service line does not match." + vbNewLine + "patient PAN: " + Claims.ItemLast.PatPAN)
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                Claims.ItemLast.ErrorsList.Add("Error in procedure date of service: " + wArr(2) + vbNewLine +
                                                               "patient PAN: " + Claims.ItemLast.PatPAN + vbNewLine)
                                Claims.ItemLast.IsError = True
                                arrErrors.Add("Error in procedure date of service: " + wArr(2) + vbNewLine +
                                              "patient PAN: " + Claims.ItemLast.PatPAN + vbNewLine +
                                              "procedure code: " + Claims.ItemLast.SVC.ItemLast.ProcCode)
                            End Try
                        Case "232"                      'Service Date Header CLAIM  LEVEL
                            ' Unlike 472, these date parses have no Try of their own, so a
                            ' malformed date ends the whole GetClaimsData call with an exception.
                            ServiceFrom = New Date(CInt(wArr(2).Substring(0, 4)), CInt(wArr(2).Substring(4, 2)), CInt(wArr(2).Substring(6, 2)))
                            Claims.ItemLast.DOS = ServiceFrom
                            Claims.ItemLast.ServiceFrom = ServiceFrom
                        Case "150"                      'Service Date Header SERVICE level
                            ServiceFrom = New Date(CInt(wArr(2).Substring(0, 4)), CInt(wArr(2).Substring(4, 2)), CInt(wArr(2).Substring(6, 2)))
                            Claims.ItemLast.DOS = ServiceFrom
                            Claims.ItemLast.ServiceFrom = ServiceFrom
                        Case "233"                      'Service Date Footer CLAIM LEVEL
                            Claims.ItemLast.ServiceTo = New Date(CInt(wArr(2).Substring(0, 4)), CInt(wArr(2).Substring(4, 2)), CInt(wArr(2).Substring(6, 2)))   'Service date (to)
                        Case "151"                      'Service Date Footer SERVICE LEVEL
                            Claims.ItemLast.ServiceTo = New Date(CInt(wArr(2).Substring(0, 4)), CInt(wArr(2).Substring(4, 2)), CInt(wArr(2).Substring(6, 2)))   'Service date (to)
                    End Select
                Case "CAS"
                    Try
                        ' Adjustments attach to the last service line, and a CAS placed before any
                        ' SVC goes to the catch below. OA segments are ignored. PR is recorded
                        ' only when lIsWriteOff is set, and then it sets PatientResp without an
                        ' amount on the adjustment line.
                        Select Case wArr(1).Trim.ToUpper
                            Case "OA"               'Other Adjustments
                            Case "PR"               'Patient Responsibility
                                If lIsWriteOff Then
                                    Claims.ItemLast.SVC.ItemLast.AddAdjLine()
                                    Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.Group = wArr(1)                   'Group Code
                                    Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.Reason = wArr(2)                  'Reason Adjustment
                                    Claims.ItemLast.SVC.ItemLast.PatientResp = CDec(wArr(3))                        'Amount
                                End If
                            Case "CO"               'Contractual Obligations
                                Claims.ItemLast.SVC.ItemLast.AddAdjLine()
                                Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.Group = wArr(1)                   'Group Code
                                Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.Reason = wArr(2)                  'Reason Adjustment
                                Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.AMT = CDec(wArr(3))               'Amount
                                ' AmtAdj is assigned rather than added, so a later CAS on the same
                                ' service line replaces the amount from an earlier one.
                                Claims.ItemLast.SVC.ItemLast.AmtAdj = CDec(wArr(3))                             'Amount
                                ' Extra reason/amount/quantity groups are summed when the field
                                ' count fits: i steps 4, 7, ... and reads the amount at i+2. For
                                ' example, CAS*CO*45*10*1*253*5 has 7 fields, so (7-1) Mod 3 = 0
                                ' and the total becomes 10 + 5 = 15.
                                If ((wArr.Length - 1) Mod 3 = 0 AndAlso wArr.Length > 4) Then
                                    For i As Integer = 4 To wArr.Length - 1 Step 3
                                        Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.AMT += CDec(wArr(i + 2))
                                        Claims.ItemLast.SVC.ItemLast.AmtAdj += CDec(wArr(i + 2))
                                    Next
                                End If
                            Case Else               'Other Payer Liabilities: CO = Contractual Obligations, OA = Other Adjustments (Non Covered Services), PR=Patient Responsibility
                                ' Any other group code keeps only its first amount.
                                Claims.ItemLast.SVC.ItemLast.AddAdjLine()
                                Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.Group = wArr(1)                   'Group Code
                                Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.Reason = wArr(2)                  'Reason Adjustment
                                Claims.ItemLast.SVC.ItemLast.AdjLine.ItemLast.AMT = CDec(wArr(3))               'Amount
                                Claims.ItemLast.SVC.ItemLast.AmtAdj = CDec(wArr(3))                             'Amount 
                        End Select
                    Catch ex As Exception
                        Claims.ItemLast.ErrorsList.Add("Error in adjustment line, PAN: " + Claims.ItemLast.PatPAN)
                        Claims.ItemLast.IsError = True
                        arrErrors.Add("Error in adjustment line, PAN: " + Claims.ItemLast.PatPAN)
                    End Try

            End Select
        Next
        ' For claims whose lines found no transaction, one more lookup uses the first line's
        ' procedure with the claim's ServiceFrom/ServiceTo range. When ServiceTo is still the
        ' default date, GetRowTransact drops the SERVTO condition.
        For i As Integer = 0 To Claims.Count - 1
            If Claims(i).SVC.Count > 0 AndAlso Claims(i).IdClaim = 0 Then
                Dim TransactRow As DataRow = GetRowTransact(Claims(i).IdPat, Claims(i).SVC(0).ProcCode, Claims(i).ServiceFrom, Claims(i).ServiceTo)
                If Not TransactRow Is Nothing Then
                    Claims(i).IdClaim = CInt(TransactRow("IDCLAIMS"))
                    Console.WriteLine(TransactRow("IDCLAIMS"))
                End If
            End If
        Next
        Return Claims
    End Function
    ''' <summary>
    ''' For each claim it writes, in this order: a payment row with detail rows, then an adjustment
    ''' row if the claim has lines, then an optional patient-responsibility row. After that it runs
    ''' the claim and patient balance updates. The message and the True result come even when claims
    ''' were skipped, so callers read arrErrors for those.
    ''' </summary>
    Public Function SavePayAndAdj(oClaims As epClaim) As Boolean
        Dim rw As DataRow
        Dim lastid As Integer
        Dim IndexCheck As Integer = -1
        Dim Checks As arChecks
        For i As Integer = 0 To oClaims.Count - 1
            rw = DM.PaynAdj.GetNewRow
            SetGeneralValues(rw, oClaims(i), CN_PAYMENT_1)
            rw("PNBTYPE") = CN_PAYMENT_1
            ' PNBTYPE2 was just filled by SetGeneralValues from the claim status, so the
            ' insurance-detail id follows the payer level that status implies.
            rw("IDINSURDET") = GetInsurDetId(CInt(rw("PNBTYPE2")), oClaims(i).IdClaim)
            rw("AMOUNT") = oClaims(i).AmtPaid
            rw("ISEPAID") = True
            ' A PNBTYPE2 of 0 means SetGeneralValues did not set it, because DM.Claims.GetRowById
            ' returned nothing for the claim. Nothing is saved for that claim.
            If CInt(rw("PNBTYPE2")) = 0 Then
                arrErrors.Add("Payor does not belong to patient: " + DM.Patient.GetFullName(oClaims(i).IdPat))
            Else
                ' Looks up the check whose Name equals the trimmed CheckNo. If there is none, it
                ' creates one for the whole PaymentTotal, as both amount and balance, saves it,
                ' and reloads the list. The second pass then finds it and leaves the loop.
                Do
                    Checks = DM.Checks.GetChecks
                    For j As Integer = 0 To Checks.Count - 1
                        If Checks(j).Name.Equals(CheckNo.Trim) Then
                            IndexCheck = j
                            Exit For
                        End If
                    Next
                    If IndexCheck <> -1 Then
                        Exit Do
                    End If
                    Dim c As New arChecks.drCheck
                    c.Name = CheckNo
                    c.Datex = PaymentDate
                    c.Amount = CDec(PaymentTotal)
                    c.Balance = CDec(PaymentTotal)
                    DM.Checks.SaveCheck(c)
                Loop
                lastid = DM.PaynAdj.SaveRow(rw)
                If lastid > 0 Then
                    ' Details and the check link are written only after the payment row returns a
                    ' positive id, because both reference that id.
                    SavePaynAdjDetails(lastid, oClaims(i), CN_PAYMENT_1)
                    If Checks.Count > 0 AndAlso IndexCheck < Checks.Count Then
                        DM.Checks.SavePatientAmount(Checks(IndexCheck), oClaims(i).IdPat, lastid, oClaims(i).AmtPaid)
                    End If
                End If
                'amount adjustments and write offs ---------------
                Dim AmtAdj As Decimal = 0
                For k As Integer = 0 To oClaims(i).SVC.Count - 1
                    AmtAdj += oClaims(i).SVC(k).AmtAdj
                Next
                If oClaims(i).SVC.Count > 0 Then
                    rw = DM.PaynAdj.GetNewRow
                    SetGeneralValues(rw, oClaims(i), CN_ADJUSTMENTS_3)
                    rw("AMOUNT") = AmtAdj
                    rw("ISEPAID") = True
                    rw("IDINSURDET") = GetInsurDetId(CInt(rw("PNBTYPE2")), oClaims(i).IdClaim)
                    lastid = DM.PaynAdj.SaveRowById(rw, 0)
                    If lastid > 0 Then
                        SavePaynAdjDetails(lastid, oClaims(i), CN_ADJUSTMENTS_3)
                    End If
                End If

                'patient responsibilty ----------------
                If IsWriteOffBalance = True Then
                    ' The patient-responsibility row uses CN_PATIENT_3 as the payer type. Its
                    ' detail rows take each line's PatientResp instead of AmtAdj, which is why
                    ' IsWriteOff is passed as True.
                    If oClaims(i).AmtPatResponsibilty > 0 Then
                        rw = DM.PaynAdj.GetNewRow
                        SetGeneralValues(rw, oClaims(i), CN_ADJUSTMENTS_3)
                        rw("IDPATIENT") = oClaims(i).IdPat
                        rw("IDCLAIMS") = oClaims(i).IdClaim
                        rw("IDPAYTYPE") = IdPayType.ToString
                        rw("AMOUNT") = oClaims(i).AmtPatResponsibilty.ToString
                        rw("PNBTYPE") = CN_ADJUSTMENTS_3
                        rw("PNBTYPE2") = CN_PATIENT_3
                        rw("ISEPAID") = True
                        rw("PNBDATE") = PaymentDate
                        lastid = DM.PaynAdj.SaveRowById(rw, 0)
                        If lastid > 0 Then
                            SavePaynAdjDetails(lastid, oClaims(i), CN_ADJUSTMENTS_3, True)
                        End If
                    End If
                End If

                ' These calls run only after every row for this claim has been saved. The claim is
                ' hidden (SetClaimsStatShow False) when its balance comes back 0.
                DM.UpdateClaimPaidFlag(oClaims(i).IdClaim)
                Dim ClBalance As Decimal = DM.GetClaimBalance(oClaims(i).IdClaim, True)
                Dim PatBalance As Decimal = DM.GetClaimPatPortion(oClaims(i).IdClaim, oClaims(i).IdPat)
                DM.SaveClaimBalances(oClaims(i).IdClaim, ClBalance, PatBalance)
                If ClBalance = 0 Then
                    DM.SetClaimsStatShow(oClaims(i).IdClaim, False)
                End If
                DM.UpdatePatientBalance(oClaims(i).IdPat)
                DM.CalcClaimPaynAdjFlags(oClaims(i).IdClaim)
                DM.UpdateClaimBalances(oClaims(i).IdClaim, oClaims(i).IdPat)
            End If
        Next
        MsgBox("All Payments and Adjustments have been added successfully", MsgBoxStyle.Information, "Electronic Payment")
        Return True
    End Function
    ''' <summary>
    ''' Writes one detail row per service line under the saved header id. Payments use AmtPaid.
    ''' Adjustments use AmtAdj, or PatientResp when IsWriteOff is set, so every line gets a row even
    ''' when its amount is 0.
    ''' </summary>
    Private Function SavePaynAdjDetails(ByVal nIdPaynAdj As Integer, ByVal oClaim As epClaim.drClaim, ByVal PnbType As Integer,
                                        Optional ByVal IsWriteOff As Boolean = False) As Boolean
        Dim rw As DataRow

        Select Case PnbType
            Case CN_PAYMENT_1               'Payments Details
                For i As Integer = 0 To oClaim.SVC.Count - 1
                    rw = DM.PaynAdjDetails.GetNewRow
                    rw("IDPAYNADJ") = nIdPaynAdj.ToString
                    rw("IDTRANSACT") = oClaim.SVC(i).IdTransact
                    rw("AMOUNT") = oClaim.SVC(i).AmtPaid
                    DM.PaynAdjDetails.SaveRow(rw)
                Next
            Case CN_ADJUSTMENTS_3           'Adjustments Details
                For i As Integer = 0 To oClaim.SVC.Count - 1            'procedures
                    rw = DM.PaynAdjDetails.GetNewRow
                    rw("IDPAYNADJ") = nIdPaynAdj.ToString
                    rw("IDTRANSACT") = oClaim.SVC(i).IdTransact
                    If IsWriteOff = True Then
                        rw("AMOUNT") = oClaim.SVC(i).PatientResp
                    Else
                        rw("AMOUNT") = oClaim.SVC(i).AmtAdj
                    End If
                    DM.PaynAdjDetails.SaveRow(rw)
                Next
        End Select
    End Function

    ''' <summary>
    ''' Gathers the distinct 472 service dates in the file and builds a SQL comparison from them.
    ''' One date gives "=date". Several give "in (d1,d2,...)", where for two dates j=0 writes "in
    ''' (d1" and the last j adds ",d2)". When no date is found or a parse fails, the error is logged
    ''' and "&gt;" plus the formatted default date is returned.
    ''' </summary>
    Private Function GetDOS(ByVal FileName As String) As String
        Dim reader As StreamReader
        Dim sDOS As New ArrayList
        Dim out As String = ""
        Try
            reader = New StreamReader(FileName)
            If Not reader Is Nothing Then
                Dim s As String = reader.ReadToEnd()
                Dim wSegments As String() = s.Replace(vbCrLf, "").Replace(vbLf, "").Split("~")
                For j As Integer = 0 To wSegments.Length - 1
                    Dim wFields As String() = wSegments(j).Trim().Split("*")
                    ' Each segment's code is wFields(0). Split always returns at least one
                    ' element, so this index holds for empty segments too.
                    Dim Code As String = wFields(0)
                    Select Case Code
                        Case "DTM"                                  'Service Date CLAIM LEVEL
                            If wFields(1) = "472" Then           'Service Date procedure
                                Dim c As Date = New Date(CInt(wFields(2).Substring(0, 4)), CInt(wFields(2).Substring(4, 2)), CInt(wFields(2).Substring(6, 2)))
                                If (Not sDOS.Contains(c)) Then
                                    sDOS.Add(c)
                                End If
                            End If
                    End Select
                Next
            End If
            Select Case sDOS.Count
                Case 0
                    Throw New Exception()
                Case 1
                    Return "=" + DtoC(CDate(sDOS(0)))
                Case Else
                    For j As Integer = 0 To sDOS.Count - 1       'service date 
                        If j = 0 Then
                            out = "in (" + DtoC(CDate(sDOS(j)))
                        ElseIf j = sDOS.Count - 1 Then
                            out = out + "," + DtoC(CDate(sDOS(j))) + ")"
                        Else
                            out = out + "," + DtoC(CDate(sDOS(j)))
                        End If
                    Next
                    sDOS.Clear()
                    sDOS = Nothing
                    Return out
            End Select
        Catch ex As Exception
            arrErrors.Add("error in date of services")
            Return ">" + DtoC(#12/30/1899#)
        End Try
    End Function
    Private Sub LoadTransactionData(ByVal FileName As String)
    End Sub
    ''' <summary>
    ''' Maps a CLP status code to display text used in error messages. Codes not listed, such as
    ''' "6", give an empty string.
    ''' </summary>
    Private Function GetClaimStatus(ByVal StatusCode As String) As String
        Select Case StatusCode
            Case "1"
                Return "payment from primary"
            Case "2"
                Return "payment from secondary"
            Case "3"
                Return "payment from tertiary"
            Case "4"
                Return "Denied"
            Case "5"
                Return "Pended"
            Case "10"
                Return "Received, but not being processed at this time"
            Case "13", "15", "16"
                Return "Suspended"
            Case "17"
                Return "Suspended—pending review"
            Case "19"
                Return "Forwarded to Next Payer—payment from primary"
            Case "20"
                Return "Forwarded to Next Payer—payment from secondary"
            Case "21"
                Return "Forwarded to Next Payer—payment from tertiary"
            Case "22"
                Return "Reversal of payment on a previously paid claim"
            Case "23"
                Return "Denied—but claim has been forwarded to next payer"
            Case "25"
                Return "Predetermination Pricing Only - No Payment"
            Case "27"
                Return "Reviewed"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Fills the fields shared by every PaynAdj row. Only payment rows carry the check number and
    ''' CN_CHECK_2; adjustments get an empty check number and 0. PNBTYPE2 is set only when
    ''' DM.Claims.GetRowById finds the claim, which SavePayAndAdj then tests.
    ''' </summary>
    Private Sub SetGeneralValues(ByRef rw As DataRow, ByVal oClaim As epClaim.drClaim, ByVal TransactionType As Integer)
        rw("ID") = 0
        rw("IDPATIENT") = oClaim.IdPat
        rw("IDCLAIMS") = oClaim.IdClaim
        rw("PNBDATE") = PaymentDate
        rw("ISDETAILS") = True

        rw("ISEPAID") = True
        rw("PNBTYPE") = TransactionType
        If TransactionType = CN_PAYMENT_1 Then
            rw("CHECKNO") = CheckNo
            rw("IDPMTYPE") = CN_CHECK_2
        Else
            rw("CHECKNO") = ""
            rw("IDPMTYPE") = 0
        End If
        If (DM.Claims.GetRowById(oClaim.IdClaim) IsNot Nothing) Then
            rw("PNBTYPE2") = GetPayerByClaimStatusCode(oClaim.ClaimStatusCode)
        End If
    End Sub
    Private Function GetPayerByClaimStatusCode(ByVal claimStatusCode As String) As Integer
        ' Status 1, 2 and 3 map to primary, secondary and tertiary. Every other status, including
        ' denials and forwarded codes such as "19", is treated as primary.
        Select Case claimStatusCode.Trim.ToUpper
            Case "1"            'payment from primary
                Return CN_PRIMARY_1
            Case "2"            'payment from secondary
                Return CN_SECONDARY_2
            Case "3"            'payment from tertiary
                Return CN_TERTIARY_6
            Case Else
                Return CN_PRIMARY_1
        End Select
    End Function
    ''' <summary>
    ''' A procedure code can match several PROCCODE rows. Each id is tried in order, and the first
    ''' TRANSACT row for the patient, procedure id and service date wins. It returns Nothing when no
    ''' id gives a match.
    ''' </summary>
    Private Function GetRowTransact(ByVal IdPatient As Integer, ByVal ProcCode As String, ByVal ServFrom As Date, ByVal ServTo As Date) As DataRow
        Dim dtProcCodes As DataView = DM.GetData("SELECT ID FROM PROCCODE WHERE UPPER(TRIM(CODE)) = '" + SqlQuote(ProcCode.Trim.ToUpper) + "'")
        If dtProcCodes Is Nothing Then
            Return Nothing
        End If
        Dim IdRalmeVioProc As Integer
        For i As Integer = 0 To dtProcCodes.Count - 1
            IdRalmeVioProc = 0
            IdRalmeVioProc = CInt(dtProcCodes(i)("ID"))
            Try
                ' SERVFROM must equal ServFrom. The SERVTO test is added only when ServTo is not
                ' the default date, so a claim with no end date matches on the start date alone.
                Dim rwTransact As DataRow = DM.GetDataRow(" SELECT * FROM TRANSACT" _
                            & " WHERE IDPATIENT=" + IdPatient.ToString _
                            & " AND IDPROCCODE= " + IdRalmeVioProc.ToString _
                            & " AND SERVFROM= " + DtoC(ServFrom) + " " + IIf(ServTo <> #12/30/1899#, " AND SERVTO = " + DtoC(ServTo), "").ToString)
                If Not rwTransact Is Nothing Then
                    Return rwTransact
                End If
            Catch ex As Exception
                ' A failed query for one procedure id is passed to ms, and the loop goes on to the
                ' next id instead of stopping.
                ms(ex.ToString)
            End Try
        Next
        Return Nothing
    End Function
End Class
