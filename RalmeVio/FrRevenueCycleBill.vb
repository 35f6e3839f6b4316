' Splits a view of claims into paper, electronic and statement batches and bills each batch
' through the report, form and export classes it calls. The constructor counts claims per channel
' flag to label and enable the three bill buttons. Each button handler copies or filters the
' shared view and groups claims by form type (CMS-1500 or UB-04), by payer tier and, for
' electronic claims, by IDCH. It hands each non-empty group to billPaper, billElectronic or
' billStatements. Those wrap the work in BeginBulkProgress and EndBulkProgress, and claim IDs
' billed on paper or by a successful electronic export are collected once each in
' ProcessedClaimIds.
Imports System.IO
Partial Public Class FrRevenueCycleBill
    Inherits bsFormCloseOnly
    ''' <summary>
    ''' Picks the claim form: on paper both values go to the same FrBill call with one differing
    ''' flag, and electronically they choose between the EB5010 and UB04 export classes.
    ''' </summary>
    Enum billType
        CMS1500
        UB04
    End Enum

    ''' <summary>
    ''' Payer tier passed to billElectronic and MarkClaimsAsProcessed; electronic batches are
    ''' filtered on BILLTO with Main's tier constants but passed on as this enum, while the paper
    ''' path passes Main's integers directly.
    ''' </summary>
    Enum BillTo
        PRIMARY
        SECONDARY
        TERTIARY
        INDEPENDENT
    End Enum

    ' Claims cache
    Private dv As DataView

    ''' <summary>
    ''' Passed unchanged to every billing call; in MarkClaimsAsProcessed it decides whether a
    ''' bill-sent record is written before the E-processed flag is set.
    ''' </summary>
    Private IsRecTrans As Boolean
    Private dvPaper, dvElect, dvStatement As DataView
    Private unbilledCount As Integer
    Private totalCount As Integer

    ' ADD ClaimIDs as they are processed
    Public ProcessedClaimIds As New ArrayList()

    ''' <summary>
    ''' Keeps a reference to the caller's DataView object rather than a copy, so every RowFilter
    ''' change made here and in the handlers acts on that same view; each handler sets the filter
    ''' back to an empty string when done.
    ''' </summary>
    Sub New(ByVal dv As DataView, ByVal IsRecTrans As Boolean)

        Me.IsRecTrans = IsRecTrans

        Me.dv = dv
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    ''' <summary>
    ''' Counts claims per channel by switching the view's RowFilter, and disables a bill button
    ''' whose count is 0. Example: 10 claims with 4 ISPAPER, 5 ISELECT and 1 ISIGNORE show 4 and 5
    ''' claims, enable paper and electronic, disable statements and report 1 unbilled claim.
    ''' </summary>
    Private Sub FormNew()
        ' Runs before any filter is set, so the count is every row in the view; the label's
        ' designer text is used as the format string and its {0} receives that count.
        LbTotalCount.Text = String.Format(LbTotalCount.Text, Me.dv.Count)

        dv.RowFilter = "ISPAPER = 1"
        Me.LbPaperCount.Text = dv.Count & " Claim(s)"
        Me.BtBillPaper.Enabled = (dv.Count > 0)

        dv.RowFilter = "ISELECT = 1"
        Me.LbElectronicCount.Text = dv.Count & " Claim(s)"
        Me.BtBillElectronic.Enabled = (dv.Count > 0)


        dv.RowFilter = "ISSTATEMENT = 1"
        Me.LbStatementCount.Text = dv.Count & " Claim(s)"
        Me.BtBillStatements.Enabled = (dv.Count > 0)


        ' ISIGNORE only feeds this notice; none of the handlers filters on it.
        dv.RowFilter = "ISIGNORE = 1"
        Me.LbUnbilledCount.Text = String.Format("Notice: There are {0} claims(s) that will not be processed because they are 'Unbilled'." & vbCrLf & "Please process all 'Unbilled' claims through the 'Claims' module." & vbCrLf, dv.Count)

        ' Clears the filter so the view is left showing every row for the handlers that follow.
        dv.RowFilter = ""
    End Sub

    ''' <summary>
    ''' Puts the form into a busy state before a long synchronous billing run: marquee progress, all
    ''' three bill buttons disabled, wait cursor.
    ''' </summary>
    Private Sub BeginBulkProgress(ByVal message As String)
        Me.LbBulkProgress.Text = message
        Me.LbBulkProgress.Visible = True
        Me.PbBulkProgress.Visible = True
        Me.PbBulkProgress.MarqueeAnimationSpeed = 30
        Me.BtBillPaper.Enabled = False
        Me.BtBillElectronic.Enabled = False
        Me.BtBillStatements.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' Refresh and DoEvents let the label and progress bar paint now, because the billing that
        ' follows runs on the UI thread and would block painting until it ends.
        Me.GroupBox1.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Rather than restoring the buttons' earlier state, re-checks the view for each channel, so a
    ''' button is enabled only if its flag still matches at least one row.
    ''' </summary>
    Private Sub EndBulkProgress()
        Me.PbBulkProgress.MarqueeAnimationSpeed = 0
        Me.PbBulkProgress.Visible = False
        Me.LbBulkProgress.Visible = False

        Me.BtBillPaper.Enabled = Me.HasBillRows("ISPAPER = 1")
        Me.BtBillElectronic.Enabled = Me.HasBillRows("ISELECT = 1")
        Me.BtBillStatements.Enabled = Me.HasBillRows("ISSTATEMENT = 1")

        Me.Cursor = Cursors.Default
        Me.GroupBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Reports whether a filter matches any row while leaving the caller's filter in place. The
    ''' Finally restores it even if the filter expression throws, which matters because
    ''' EndBulkProgress runs while BtBillStatements still has ISSTATEMENT = 1 applied.
    ''' </summary>
    Private Function HasBillRows(ByVal filter As String) As Boolean
        Dim previousFilter As String = Me.dv.RowFilter

        Try
            Me.dv.RowFilter = filter
            Return Me.dv.Count > 0
        Finally
            Me.dv.RowFilter = previousFilter
        End Try
    End Function

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub LbTotalCount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LbTotalCount.Click
        Main.ms(Me.dv)
    End Sub


    ''' <summary>
    ''' Bills paper claims in a fixed order: CMS-1500 primary, secondary and tertiary, then UB-04 in
    ''' the same tiers, with one billPaper call per non-empty group. A tertiary group needs a Yes at
    ''' its prompt, and No skips only that group. Example: 3 CMS-1500 primary, 1 CMS-1500 secondary
    ''' and 2 UB-04 primary claims give three billPaper calls and no prompt.
    ''' </summary>
    Private Sub BtBillPaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBillPaper.Click
        Dim dvPaperPrimaryObj As DataView = Nothing
        Dim dvPaperPrimaryUB04 As DataView = Nothing

        Dim result As MsgBoxResult

        'CMS-1500'
        dv.RowFilter = "ISPAPER = 1 AND ISUB04 = 0"
        ' ToTable copies the filtered rows into a new table, so these snapshots no longer depend
        ' on dv's filter, which is cleared right after.
        dvPaperPrimaryObj = dv.ToTable().DefaultView
        '   UB04
        dv.RowFilter = "ISPAPER = 1 AND ISUB04 = 1"
        dvPaperPrimaryUB04 = dv.ToTable().DefaultView
        dv.RowFilter = ""

        'CMS-1500'
        '   primary'
        If Not dvPaperPrimaryObj Is Nothing Then
            If dvPaperPrimaryObj.Count > 0 Then
                ' The one-row query only supplies a view with id, idpatient and _select columns;
                ' deleting its row leaves an empty view of that shape. Delete(0) needs the query
                ' to have returned a row, so the claims table must hold at least one.
                Dim newDv = Main.DM.GetData("select c.id as id, c.idpatient as idpatient , 1 as _select from claims c limit 1")
                newDv.Delete(0)
                For i As Integer = 0 To dvPaperPrimaryObj.Count - 1

                    ' Rows whose BILLTO matches none of the three tier constants are never billed
                    ' by this handler.
                    If CType(dvPaperPrimaryObj(i)("BILLTO"), Integer) = Main.PRIMARY Then
                        Dim newRow = newDv.AddNew()
                        newRow("id") = dvPaperPrimaryObj(i)("ID")
                        newRow("idpatient") = dvPaperPrimaryObj(i)("IDPATIENT")
                        newRow("_select") = 1
                        newRow.EndEdit()
                    End If
                Next
                If newDv.Count > 0 Then
                    ' process the CMS-1500 primary billed claims'
                    billPaper(newDv, billType.CMS1500, Main.PRIMARY, Me.IsRecTrans, "Now printing primary paper claims...")
                End If

                '   SECONDARY
                newDv = newDv.ToTable.Clone.DefaultView
                ' newDv was just rebuilt from a Clone of its table, which copies the columns but
                ' no rows, giving an empty batch for this tier without another query.
                For i As Integer = 0 To dvPaperPrimaryObj.Count - 1
                    If CType(dvPaperPrimaryObj(i)("BILLTO"), Integer) = Main.SECONDARY Then
                        Dim newRow = newDv.AddNew()
                        newRow("id") = dvPaperPrimaryObj(i)("ID")
                        newRow("idpatient") = dvPaperPrimaryObj(i)("IDPATIENT")
                        newRow("_select") = 1
                        newRow.EndEdit()
                    End If
                Next
                If newDv.Count > 0 Then
                    ' process the CMS-1500 secondary billed claims'
                    billPaper(newDv, billType.CMS1500, Main.SECONDARY, Me.IsRecTrans, "Now printing secondary paper claims...")
                End If

                '   TERTIARY
                newDv = newDv.ToTable.Clone.DefaultView
                For i As Integer = 0 To dvPaperPrimaryObj.Count - 1
                    If CType(dvPaperPrimaryObj(i)("BILLTO"), Integer) = Main.TERTIARY Then
                        Dim newRow = newDv.AddNew()
                        newRow("id") = dvPaperPrimaryObj(i)("ID")
                        newRow("idpatient") = dvPaperPrimaryObj(i)("IDPATIENT")
                        newRow("_select") = 1
                        newRow.EndEdit()
                    End If
                Next
                If newDv.Count > 0 Then
                    ' process the CMS-1500 tertiary billed claims'
                    result = MsgBox(String.Format("You have {0} TERTIARY claim(s) waiting to be billed, Proceed with this operation?", newDv.Count), MsgBoxStyle.YesNo, "CMS-1500 Paper Billing")
                    If result = MsgBoxResult.Yes Then
                        billPaper(newDv, billType.CMS1500, Main.TERTIARY, Me.IsRecTrans, "Processing paper claims...")
                    End If

                End If
            End If
        End If


        'UB04
        '   primary'
        If Not dvPaperPrimaryUB04 Is Nothing Then
            If dvPaperPrimaryUB04.Count > 0 Then
                Dim newDv = Main.DM.GetData("select c.id as id, c.idpatient as idpatient , 1 as _select from claims c limit 1")
                newDv.Delete(0)
                For i As Integer = 0 To dvPaperPrimaryUB04.Count - 1

                    If CType(dvPaperPrimaryUB04(i)("BILLTO"), Integer) = Main.PRIMARY Then
                        Dim newRow = newDv.AddNew()
                        newRow("id") = dvPaperPrimaryUB04(i)("ID")
                        newRow("idpatient") = dvPaperPrimaryUB04(i)("IDPATIENT")
                        newRow("_select") = 1
                        newRow.EndEdit()
                    End If
                Next
                If newDv.Count > 0 Then
                    ' process the UB04 primary billed claims'
                    billPaper(newDv, billType.UB04, Main.PRIMARY, Me.IsRecTrans, "Now printing primary paper claims...")
                End If

                '   SECONDARY
                newDv = newDv.ToTable.Clone.DefaultView
                For i As Integer = 0 To dvPaperPrimaryUB04.Count - 1

                    If CType(dvPaperPrimaryUB04(i)("BILLTO"), Integer) = Main.SECONDARY Then
                        Dim newRow = newDv.AddNew()
                        newRow("id") = dvPaperPrimaryUB04(i)("ID")
                        newRow("idpatient") = dvPaperPrimaryUB04(i)("IDPATIENT")
                        newRow("_select") = 1
                        newRow.EndEdit()
                    End If
                Next
                If newDv.Count > 0 Then
                    ' process the UB04 secondary billed claims'
                    billPaper(newDv, billType.UB04, Main.SECONDARY, Me.IsRecTrans, "Now printing secondary paper claims...")
                End If
                '   TERTIARY
                newDv = newDv.ToTable.Clone.DefaultView
                For i As Integer = 0 To dvPaperPrimaryUB04.Count - 1

                    If CType(dvPaperPrimaryUB04(i)("BILLTO"), Integer) = Main.TERTIARY Then
                        Dim newRow = newDv.AddNew()
                        newRow("id") = dvPaperPrimaryUB04(i)("ID")
                        newRow("idpatient") = dvPaperPrimaryUB04(i)("IDPATIENT")
                        newRow("_select") = 1
                        newRow.EndEdit()
                    End If
                Next
                If newDv.Count > 0 Then
                    ' process the UB04 tertiary billed claims'
                    result = MsgBox(String.Format("You have {0} TERTIARY claim(s) waiting to be billed, Proceed with this operation?", newDv.Count), MsgBoxStyle.YesNo, "UB-04 Paper Billing")
                    If result = MsgBoxResult.Yes Then
                        billPaper(newDv, billType.UB04, Main.TERTIARY, Me.IsRecTrans, "Processing paper claims...")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bills every ISSTATEMENT row as a single statement batch, with no split by form or tier and
    ''' no prompt. The aliases differ from the claim batches: the claim ID goes to claimsid, the
    ''' patient ID to id and DOS to servfrom, and these are the columns RptStatements receives.
    ''' Statement claims are not added to ProcessedClaimIds.
    ''' </summary>
    Private Sub BtBillStatements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBillStatements.Click
        Dim newDv = Main.DM.GetData("select c.id as claimsid, c.idpatient as id , dos as servfrom, 1 as _select from claims c limit 1")
        newDv.Delete(0)

        ' The filter stays applied while billStatements runs; HasBillRows inside EndBulkProgress
        ' puts it back after its own checks, and it is cleared only after billStatements returns.
        dv.RowFilter = "ISSTATEMENT = 1"


        For i As Integer = 0 To dv.Count - 1
            Dim newRow = newDv.AddNew()
            newRow("claimsid") = dv(i)("ID")
            newRow("id") = dv(i)("IDPATIENT")
            newRow("servfrom") = dv(i)("DOS")
            newRow("_select") = 1
            newRow.EndEdit()

        Next

        billStatements(newDv, Me.IsRecTrans)
        dv.RowFilter = ""
    End Sub

    ''' <summary>
    ''' Makes one pass per distinct non-zero IDCH, and each pass produces up to six batches:
    ''' CMS-1500, then UB-04, each in primary, secondary and tertiary order. Every non-empty batch
    ''' opens its own save dialog inside billElectronic, so two IDCH values that fill all six
    ''' batches ask for twelve files. Every call here passes True for IsReprocess, so exports use
    ''' the Resubmitted transaction type.
    ''' </summary>
    Private Sub BtBillElectronic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBillElectronic.Click
        Dim dvElectObj As DataView
        Dim dvElectIdCH As DataView
        Dim electronicIdCH As Integer
        Dim result As MsgBoxResult

        dv.RowFilter = "ISELECT = 1"


        dvElectObj = dv.ToTable().DefaultView
        ' ToTable(True, "IDCH") keeps one row per distinct IDCH value; claims with IDCH 4, 4 and 9
        ' give two passes.
        dvElectIdCH = dv.ToTable(True, "IDCH").DefaultView

        For j As Integer = 0 To dvElectIdCH.Count - 1
            electronicIdCH = 0
            electronicIdCH = CType(dvElectIdCH(j)("IDCH"), Integer)
            ' Claims whose IDCH is 0 are skipped entirely.
            If electronicIdCH <> 0 Then
                Dim newDv = Main.DM.GetData("select c.id as id, c.idpatient as idpatient , 1 as _select from claims c limit 1")
                newDv.Delete(0)
                'models
                ' CMS-1500
                '   PRIMARY
                dvElectObj.RowFilter = "BILLTO = " & Main.PRIMARY & " AND IDCH = " & electronicIdCH & " AND ISUB04 = 0 "
                ' dvElectObj is a separate copied table, so refiltering it for each batch leaves
                ' dv's ISELECT = 1 filter alone.
                For i As Integer = 0 To dvElectObj.Count - 1
                    Dim newRow = newDv.AddNew()
                    newRow("id") = dvElectObj(i)("ID")
                    newRow("idpatient") = dvElectObj(i)("IDPATIENT")
                    ' billElectronic reads this column as _SELECT; DataRow lookup by column name
                    ' falls back to a case-insensitive match, so every row added here counts as
                    ' selected.
                    newRow("_select") = 1
                    newRow.EndEdit()

                Next
                If newDv.Count > 0 Then
                    ' process the CMS-1500 Electronic billed claims'
                    billElectronic(newDv, billType.CMS1500, BillTo.PRIMARY, electronicIdCH, Me.IsRecTrans, True, "Now creating primary electronic claims...")
                End If

                '   SECONDARY
                newDv = newDv.ToTable.Clone.DefaultView
                dvElectObj.RowFilter = "BILLTO = " & Main.SECONDARY & " AND IDCH = " & electronicIdCH & " AND ISUB04 = 0 "
                For i As Integer = 0 To dvElectObj.Count - 1
                    Dim newRow = newDv.AddNew()
                    newRow("id") = dvElectObj(i)("ID")
                    newRow("idpatient") = dvElectObj(i)("IDPATIENT")
                    newRow("_select") = 1
                    newRow.EndEdit()

                Next
                If newDv.Count > 0 Then
                    ' process the CMS-1500 Electronic billed claims'
                    billElectronic(newDv, billType.CMS1500, BillTo.SECONDARY, electronicIdCH, Me.IsRecTrans, True, "Now creating secondary electronic claims...")
                End If

                '   TERTIARY
                newDv = newDv.ToTable.Clone.DefaultView
                dvElectObj.RowFilter = "BILLTO = " & Main.TERTIARY & " AND IDCH = " & electronicIdCH & " AND ISUB04 = 0 "
                For i As Integer = 0 To dvElectObj.Count - 1
                    Dim newRow = newDv.AddNew()
                    newRow("id") = dvElectObj(i)("ID")
                    newRow("idpatient") = dvElectObj(i)("IDPATIENT")
                    newRow("_select") = 1
                    newRow.EndEdit()

                Next
                If newDv.Count > 0 Then
                    ' process the CMS-1500 Electronic billed claims'
                    result = MsgBox(String.Format("You have {0} TERTIARY claim(s) waiting to be billed, Proceed with this operation?", newDv.Count), MsgBoxStyle.YesNo, "CMS-1500 Electronic Billing")
                    If result = MsgBoxResult.Yes Then
                        billElectronic(newDv, billType.CMS1500, BillTo.TERTIARY, electronicIdCH, Me.IsRecTrans, True, "Processing electronic claims...")
                    End If
                End If

                'models
                ' UB04
                '   PRIMARY
                newDv = Main.DM.GetData("select c.id as id, c.idpatient as idpatient , 1 as _select from claims c limit 1")
                newDv.Delete(0)
                dvElectObj.RowFilter = "BILLTO = " & Main.PRIMARY & " AND IDCH = " & electronicIdCH & " AND ISUB04 = 1 "
                For i As Integer = 0 To dvElectObj.Count - 1
                    Dim newRow = newDv.AddNew()
                    newRow("id") = dvElectObj(i)("ID")
                    newRow("idpatient") = dvElectObj(i)("IDPATIENT")
                    newRow("_select") = 1
                    newRow.EndEdit()

                Next
                If newDv.Count > 0 Then
                    ' process the UB04 Electronic billed claims'
                    billElectronic(newDv, billType.UB04, BillTo.PRIMARY, electronicIdCH, Me.IsRecTrans, True, "Now creating primary electronic claims...")
                End If
                '   SECONDARY

                newDv = newDv.ToTable.Clone.DefaultView
                dvElectObj.RowFilter = "BILLTO = " & Main.SECONDARY & " AND IDCH = " & electronicIdCH & " AND ISUB04 = 1 "
                For i As Integer = 0 To dvElectObj.Count - 1
                    Dim newRow = newDv.AddNew()
                    newRow("id") = dvElectObj(i)("ID")
                    newRow("idpatient") = dvElectObj(i)("IDPATIENT")
                    newRow("_select") = 1
                    newRow.EndEdit()

                Next
                If newDv.Count > 0 Then
                    ' process the UB04 Electronic billed claims'
                    billElectronic(newDv, billType.UB04, BillTo.SECONDARY, electronicIdCH, Me.IsRecTrans, True, "Now creating secondary electronic claims...")
                End If
                '   TERTIARY

                newDv = newDv.ToTable.Clone.DefaultView
                dvElectObj.RowFilter = "BILLTO = " & Main.TERTIARY & " AND IDCH = " & electronicIdCH & " AND ISUB04 = 1 "
                For i As Integer = 0 To dvElectObj.Count - 1
                    Dim newRow = newDv.AddNew()
                    newRow("id") = dvElectObj(i)("ID")
                    newRow("idpatient") = dvElectObj(i)("IDPATIENT")
                    newRow("_select") = 1
                    newRow.EndEdit()

                Next
                If newDv.Count > 0 Then
                    result = MsgBox(String.Format("You have {0} TERTIARY claim(s) waiting to be billed, Proceed with this operation?", newDv.Count), MsgBoxStyle.YesNo, "UB-04 Electronic Billing")
                    If result = MsgBoxResult.Yes Then
                        billElectronic(newDv, billType.UB04, BillTo.TERTIARY, electronicIdCH, Me.IsRecTrans, True, "Processing electronic claims...")
                    End If
                End If

                ' For the listed roles, the WEBURL from the row Main.DM.Medicare returns for this
                ' IDCH is passed to Main.RunBrowser after all six batches. This happens even if
                ' every save dialog was cancelled or nothing was exported.
                If Main.IsUser Or Main.IsDev Or Main.IsZenretia Or Main.IsSupport Then
                    Dim dr As DataRow = Main.DM.Medicare.GetRowById(electronicIdCH)
                    If dr IsNot Nothing Then
                        Main.RunBrowser(CStr(dr("WEBURL")).Trim)
                    End If
                End If

            End If
        Next
        dv.RowFilter = ""
    End Sub

    ''' <summary>
    ''' Runs the statement report with filing fees and interest rate turned off; the Finally
    ''' re-enables the buttons even if the report throws.
    ''' </summary>
    Private Sub billStatements(dv As DataView, IsRecTransaction As Boolean)
        BeginBulkProgress("Processing statements...")
        Try
            Dim params As RptStatements.RptParams = New RptStatements.RptParams
            params.dvData = dv
            params.IsFilingFees = False
            params.IsInterestRate = False
            params.IsRecodTransaction = IsRecTransaction
            Dim report As New RptStatements(params)
            report.RunReport()
        Finally
            EndBulkProgress()
        End Try
    End Sub

    ''' <summary>
    ''' Both form types go through FrBill.CreateReport1500Form, and the only argument that differs
    ''' is the fourth, False for CMS-1500 and True for UB-04. typeIndex is the caller's Main tier
    ''' constant. Afterwards the IDs FrBill reports as processed are merged into this form's list.
    ''' </summary>
    Private Sub billPaper(dv As DataView, type As billType, typeIndex As Integer, IsRecTrans As Boolean, Optional progressMessage As String = "Processing paper claims...")
        BeginBulkProgress(progressMessage)
        Try
            Select Case type
                Case billType.CMS1500
                    Dim f As New FrBill(FrBill.BillTypeEnum.PAPER)
                    f.CreateReport1500Form(dv, typeIndex, IsRecTrans, False, True)
                    CapturePaperProcessedClaimIds(f)

                Case billType.UB04
                    Dim f As New FrBill(FrBill.BillTypeEnum.PAPER)
                    f.CreateReport1500Form(dv, typeIndex, IsRecTrans, True, True)
                    CapturePaperProcessedClaimIds(f)
            End Select
        Finally
            EndBulkProgress()
        End Try
    End Sub

    ''' <summary>
    ''' Skips Nothing entries and IDs already present, so repeated batches never add an ID twice.
    ''' Contains is a linear scan, so each merge costs the list length times the number of incoming
    ''' IDs.
    ''' </summary>
    Private Sub CapturePaperProcessedClaimIds(ByVal f As FrBill)
        If f Is Nothing OrElse f.ProcessedClaimIds Is Nothing Then
            Return
        End If

        For Each claimId As Object In f.ProcessedClaimIds
            If claimId Is Nothing OrElse ProcessedClaimIds.Contains(claimId) Then
                Continue For
            End If

            ProcessedClaimIds.Add(claimId)
        Next
    End Sub

    ''' <summary>
    ''' Writes one export file per batch: it asks for a file, collects the IDs of selected rows,
    ''' exports through EB5010 for CMS-1500 or UB04 for UB-04, and marks those claims processed only
    ''' if Export returned True. Cancelling the dialog returns with nothing exported or marked and
    ''' no progress shown.
    ''' </summary>
    Private Sub billElectronic(dvClaims As DataView, type As billType, billToType As BillTo, IdCH As Integer, isRecTrans As Boolean, IsReprocess As Boolean, Optional progressMessage As String = "Processing electronic claims...")
        Dim output As SaveFileDialog = New SaveFileDialog()
        Dim filename As String
        Dim edi5010EXP As EB5010.ExportDataWriter = Nothing
        Dim edi5010EB As EB5010 = New EB5010
        Dim ub04EXP As UB04.ExportDataWriter = Nothing
        Dim ub04EB As UB04 = New UB04
        Dim processFormType As New ArrayList
        Dim flag As Boolean = False


        output.DefaultExt = "txt"
        output.Title = "Select file for output"
        output.RestoreDirectory = True

        If output.ShowDialog() = DialogResult.OK Then
            filename = output.FileName

            Me.BeginBulkProgress(progressMessage)
            Try
                processFormType.Clear()
                For i As Integer = 0 To dvClaims.Count - 1
                    ' The column value is converted to Boolean implicitly, so 1 counts as selected
                    ' and 0 does not; only these IDs are marked later, though the whole view is
                    ' passed to Export.
                    If dvClaims(i)("_SELECT") Then
                        processFormType.Add(CType(dvClaims(i)("ID"), Int32))
                    End If
                Next

                Select Case type
                    Case billType.CMS1500
                        ' If the file is locked or inaccessible, a message is shown and the writer
                        ' stays Nothing. The export is then skipped, flag stays False and no claim
                        ' is marked.
                        Try
                            edi5010EXP = New EB5010.ExportDataWriter(filename)
                            edi5010EXP.ShowDebug = False
                        Catch ex1 As IOException
                            MsgBox("File " + filename + " is locked by another application. Please select another file name.", MsgBoxStyle.Exclamation, Main.C_MED)
                        Catch ex2 As UnauthorizedAccessException
                            MsgBox("It is impossible to open " + filename + " file due to security or I/O error. Please select another file name.", MsgBoxStyle.Exclamation, Main.C_MED)
                        End Try
                        If Not edi5010EXP Is Nothing AndAlso edi5010EXP.Opened Then
                            ' Close sits in a Finally so the file is released even if Export
                            ' throws.
                            Try
                                If IsReprocess = True Then
                                    flag = edi5010EB.Export(dvClaims, edi5010EXP, EB5010.TransactionType.Resubmitted, IdCH, billToType)
                                Else
                                    flag = edi5010EB.Export(dvClaims, edi5010EXP, EB5010.TransactionType.Original, IdCH, billToType)
                                End If
                            Finally
                                edi5010EXP.Close()
                            End Try
                        End If
                    Case billType.UB04
                        ub04EB = New UB04
                        ' Opening this writer has no catch, unlike the CMS-1500 branch, so an I/O
                        ' error leaves the method through the outer Finally, which still ends the
                        ' progress state.
                        ub04EXP = New UB04.ExportDataWriter(filename)
                        ub04EXP.ShowDebug = False
                        If ub04EXP.Opened Then
                            Try
                                If IsReprocess = True Then
                                    flag = ub04EB.Export(dvClaims, ub04EXP, UB04.TransactionType.Resubmitted, IdCH, billToType)
                                Else
                                    flag = ub04EB.Export(dvClaims, ub04EXP, UB04.TransactionType.Original, IdCH, billToType)
                                End If
                            Finally
                                ub04EXP.Close()
                            End Try
                        End If
                End Select
                ' flag is set only from an Export return value, so a failed open or a False export
                ' leaves every claim in the batch unmarked.
                If flag = True Then
                    Me.MarkClaimsAsProcessed(processFormType, isRecTrans, billToType)
                End If
            Finally
                Me.EndBulkProgress()
            End Try
        End If
        output.Dispose()
        output = Nothing
    End Sub

    ''' <summary>
    ''' For each ID, when isRecTrans is True, it records a bill-sent entry stamped Now with the code
    ''' for the tier, then sets the E-processed flag; otherwise it only sets the flag. Each ID is
    ''' then added to ProcessedClaimIds if absent, passed to
    ''' ClaimRebillWorkflow.ClearClaimNeedsRebilled and to Main.DM.CalcClaimPaynAdjFlags. Example:
    ''' IDs 101 and 102 with isRecTrans True and SECONDARY call AddBillSent with CN_SECONDARY_2 for
    ''' each before their flag updates.
    ''' </summary>
    Private Sub MarkClaimsAsProcessed(ByVal Ids As ArrayList, ByVal isRecTrans As Boolean, ByVal billToType As BillTo)
        Dim id As Int32

        Main.WaitShow()
        For i As Integer = 0 To Ids.Count - 1
            id = CType(Ids(i), Int32)

            If isRecTrans = True Then
                Select Case billToType
                    Case BillTo.PRIMARY
                        ' insert bill made'
                        Main.DM.AddBillSent(id, Now, Main.CN_PRIMARY_1)
                    Case BillTo.SECONDARY
                        ' insert bill made'
                        Main.DM.AddBillSent(id, Now, Main.CN_SECONDARY_2)
                    Case BillTo.TERTIARY
                        ' insert bill made'
                        Main.DM.AddBillSent(id, Now, Main.CN_TERTIARY_6)
                    Case BillTo.INDEPENDENT
                        ' insert bill made'
                        Main.DM.AddBillSent(id, Now, Main.CN_INDEPENDENT_7)
                End Select
                Main.DM.UpdateClaimsEProcessedFlag(id, True)
            Else
                Main.DM.UpdateClaimsEProcessedFlag(id, True)
            End If

            ' Boxing id matches the boxed Int32 values added by this method, so Contains finds
            ' earlier entries by value.
            If Not Me.ProcessedClaimIds.Contains(CType(id, Object)) Then
                Me.ProcessedClaimIds.Add(id)
            End If

            ClaimRebillWorkflow.ClearClaimNeedsRebilled(id)
            Main.DM.CalcClaimPaynAdjFlags(id)
        Next
        Main.WaitDelete()
    End Sub


End Class
