' Loads and manages the second grid of a payment and adjustment form. When the row selected in
' Grid1 changes, Grid2Init reads that claim's transactions and fills display columns through
' Grid2FillPaynAdjColumns. It then sums a paid figure by transaction type and shows the claim
' balance and the patient portion. Grid1UpdateFields derives Grid1's display text and
' first/last-service flags. The add, edit and show routines set FormMode and call LoadDataBill,
' CalcTotals and SetControls in that order. Grid2DeleteItem removes a transaction and its
' dependent rows, then recomputes the claim's flags and balances.
Partial Public Class FrPatPaynAdj
    Inherits bsFormRf



    'Ver3.01.30

#Region "Grid2"

    ''' <summary>
    ''' Returns False with the editing controls cleared when no Grid1 row is selected. Returns False
    ''' when the claim id is below 1 or the transaction query gives Nothing. Returns True only after
    ''' the grid is bound.
    ''' </summary>
    Private Function Grid2Init() As Boolean
        'Fill DataGrid2, used for distributing amounts on different services of Grid1

        Grid2.SaveCurRowId() 'ver7
        ' The current row id is saved before the source is dropped and restored once the new view
        ' is bound and sorted, so a reload keeps the same transaction selected.
        Grid2.DataSource = Nothing 'ver7

        'decide which service the function will run for
        If Grid1.CurrentRowIndex < 0 Then
            TxGrid2Balance.Text = "$ 0.00"
            TxGrid2PatPortion.Text = "$ 0.00"
            TxDate.Text = ""
            CmType.Value = -1
            CmTransaction.Value = -1
            CmCoPay.Value = -1
            CmPayer.Value = -1
            CmPMType.Value = -1
            If rwPaynAdj Is Nothing Then
                ' With no current transaction row, the check list is reloaded with id 0 and an
                ' empty check number.
                CmCheckReLoad(0, "")
            Else
                CmCheckReLoad(rwPaynAdj("ID"), rwPaynAdj("CHECKNO"))
            End If
            TxNote.Text = ""
            ClearTableDetails()
            IdClaim = 0
            TxAmount.Value = 0
            TxAmount.Text = ""
            TxAmountDue.Value = 0
            TxAmountDue.Text = ""
            Return False
        Else
            Cursor = Cursors.WaitCursor

            ' The claim id and service date are read by column index (3 and 9), so reordering
            ' Grid1's columns would change what is read here.
            IdClaim = Grid1.Item(Grid1.CurrentRowIndex, 3)

            ServiceDate = Grid1.Item(Grid1.CurrentRowIndex, 9)

            If IdClaim < 1 Then
                Cursor = Cursors.Default
                Return False
            End If

            ' The left joins keep transactions that have no insurance detail; for those rows
            ' _icode becomes '' through ifnull.
            dvGrid2PaynAdj = DM.GetData("select paynadj.*, ifnull(trim(i.code),'') as _icode from PAYNADJ  left join insurdetails idet on idet.id = paynadj.idinsurdet  left join insur i on i.id = idet.idinsur  where IDCLAIMS=" & IdClaim.ToString)
            If dvGrid2PaynAdj Is Nothing Then
                Cursor = Cursors.Default
                Return False
            End If

            ' These computed columns must exist before Grid2FillPaynAdjColumns runs, because it
            ' writes into each of them for every row.
            dvGrid2PaynAdj.Table.Columns.Add("_PNBTYPE") 'BILLED, PAYMENT...refund
            dvGrid2PaynAdj.Table.Columns.Add("_PNBDATE")
            dvGrid2PaynAdj.Table.Columns.Add("_PNBTYPE2")
            dvGrid2PaynAdj.Table.Columns.Add("_PNBTYPE3")
            dvGrid2PaynAdj.Table.Columns.Add("_AMOUNT")
            dvGrid2PaynAdj.Table.Columns.Add("_ORDER")
            Grid2FillPaynAdjColumns()

            'Total Charge
            Dim dv As DataView = DM.GetData("select TOTALCHARG, DOS ,IDRENDPROV, NOTBILLPAT from CLAIMS where ID=" & IdClaim.ToString)
            Dim idProv As Integer

            If dv.Count = 1 Then ' 0 when Claim is DELETED by another user!!!!!!!
                Grid2TotalCharge = dv(0).Item("TOTALCHARG")
                LbDOS.Text = FieldDateToString(CDate(dv(0).Item("DOS")))
                idProv = dv(0).Item("IDRENDPROV")
                Dim rwProv As DataRow = DM.Phys.GetRowById2(idProv)
                If rwProv Is Nothing Then
                    LbRendProv.Text = ""
                Else
                    LbRendProv.Text = DM.Phys.GetFullName(rwProv)
                End If
                NotBillPat = dv(0).Item("NOTBILLPAT")
            Else
                ' With no claim row found, the charge falls back to zero and the date to the 1900
                ' placeholder; NotBillPat keeps its previous value in this branch.
                Grid2TotalCharge = 0
                LbDOS.Text = FieldDateToString(New Date(1900, 1, 1))
                LbRendProv.Text = ""
            End If

            Grid2Paid = 0
            ' The loop variable is a local that hides the rwPaynAdj field, so the field is not
            ' touched here. Interest and filing fees subtract from Grid2Paid. Billed, document,
            ' reassign and patient-responsibility rows leave it unchanged. Unknown types show an
            ' error and are skipped.
            For Each rwPaynAdj As DataRow In dvGrid2PaynAdj.Table.Rows
                Select Case CInt(rwPaynAdj.Item("PNBTYPE"))
                    Case CN_PAYMENT_1
                        Grid2Paid += CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_BILLED_2
                    Case CN_ADJUSTMENTS_3
                        Grid2Paid += CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_REFUND_4
                        Grid2Paid += CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_COPAY_5
                        Grid2Paid += CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_DEDUCTIBLE_BILLED_6
                        Grid2Paid += CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_DOCUMENT_7, CN_REASSIGN_8   'this trans does not affect balance , MUST NOT BE INCLUDED
                    Case CN_DEDUCTIBLE_PAYMENT_9
                        Grid2Paid += CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_PAT_RESPONSIBILITY_10
                    Case CN_INTEREST_RATE_11
                        Grid2Paid -= CDec(rwPaynAdj.Item("AMOUNT"))
                    Case CN_FILING_FEE_12
                        Grid2Paid -= CDec(rwPaynAdj.Item("AMOUNT"))
                    Case Else
                        mse("Er349:" & CInt(rwPaynAdj.Item("PNBTYPE")).ToString)
                End Select
            Next

            ' Example: a total charge of 200.00, a payment of 120.00, an adjustment of 30.00 and
            ' interest of 5.00 give Grid2Paid 145.00 and a balance of 55.00.
            Grid2Balance = Grid2TotalCharge - Grid2Paid

            'Pat Portion
            Grid2PatPortion = DM.GetClaimPatPortion(IdClaim, IdPatient)

            ' The format groups thousands and keeps two decimals, so 1234.5 shows as "$ 1,234.50".
            TxGrid2Balance.Text = "$ " & Grid2Balance.ToString("###,##0.00")
            TxGrid2PatPortion.Text = "$ " & Grid2PatPortion.ToString("###,##0.00")

            Grid2.TableStyles(0).MappingName = dvGrid2PaynAdj.Table.TableName

            ' Columns are added only on the first fill; IsGrid2Columns is set afterwards so later
            ' reloads do not add them again.
            If Not IsGrid2Columns Then
                Grid2.AddTextColumn("ID", "", 0)
                Grid2.AddTextColumn("_PNBDATE", "Date", 82)
                Grid2.AddTextColumn("_PNBTYPE2", "Payer", 60, 1000)
                Grid2.AddTextColumn("_ICODE", "Insurance", 55, 300)
                Grid2.AddTextColumn("_PNBTYPE", "Transaction", 65, 1000)
                Grid2.AddTextColumn("_PNBTYPE3", "Type", 60)
                Grid2.AddTextColumn("_AMOUNT", "Amount", 70)
                Grid2.AddTextColumn("CHECKNO", "Check", 75)

                ' Index 6 is the Amount column, the seventh one added, counting the zero-width ID
                ' column.
                Grid2.TableStyles(0).GridColumnStyles(6).Alignment = HorizontalAlignment.Right
                Grid2.TableStyles(0).AllowSorting = False
            End If

            Grid2.DataSource = dvGrid2PaynAdj

            ' The _ORDER keys built in Grid2FillPaynAdjColumns sort ascending so that the newest
            ' dates come first, higher ids come first within a date, and undated rows come last.
            dvGrid2PaynAdj.Sort = "_ORDER"

            IsGrid2Columns = True
            IsGrid2Filled = True

            Grid2.RestoreCurRowId() 'ver7

            Grid2.ResizeColumns()

            LoadDataBill()

            Cursor = Cursors.Default

            Return True
        End If
    End Function
#End Region
#Region "Grid1Func"
    ''' <summary>
    ''' Expects rows grouped by IDCLAIMS. The first row of each run gets _ISFIRSTSERV True, and the
    ''' row before it gets _ISLASTSERV True; the final row is flagged after the loop. Example:
    ''' IDCLAIMS 5, 5, 7 gives first flags T, F, T and last flags F, T, T.
    ''' </summary>
    Private Sub Grid1UpdateFields()
        Dim rwClaim As DataRow = Nothing
        Dim rwPrev As DataRow = Nothing
        Dim idLastClaim As Integer = -1
        For Each rwClaim In dvGrid1Claims.Table.Rows
            rwClaim.Item("_ISLASTSERV") = False
            ' A SERVFROM of 1900-01-01 means no date: _DOS shows a blank mask and MDOS keeps the
            ' 1900 value.
            If Not CDate(rwClaim.Item("SERVFROM")) = #1/1/1900# Then '_dos
                rwClaim.Item("_DOS") = CDate(rwClaim.Item("SERVFROM")).ToString("MM/dd/yyyy")
                rwClaim.Item("MDOS") = CDate(rwClaim.Item("SERVFROM"))
            Else
                rwClaim.Item("_DOS") = "  /  /    "
                rwClaim.Item("MDOS") = #1/1/1900#
            End If
            ' Rows that are not UB04, including those with a null flag, take the procedure from
            ' _PROCCODE. UB04 rows take it from ub_CODE. A null code in either case gives an empty
            ' string.
            If IsDBNull(rwClaim.Item("ISUB04")) OrElse Not CBool(rwClaim.Item("ISUB04")) Then          '_PROC
                If TypeOf (rwClaim.Item("_PROCCODE")) Is System.DBNull Then
                    rwClaim.Item("_PROC") = ""
                Else : rwClaim.Item("_PROC") = rwClaim.Item("_PROCCODE")
                End If
            Else
                If TypeOf (rwClaim.Item("ub_CODE")) Is System.DBNull Then
                    rwClaim.Item("_PROC") = ""
                Else : rwClaim.Item("_PROC") = rwClaim.Item("ub_CODE")
                End If
            End If
            If TypeOf (rwClaim.Item("_DIAGCODE")) Is System.DBNull Then      '_DIAG
                rwClaim.Item("_DIAG") = ""
            Else : rwClaim.Item("_DIAG") = rwClaim.Item("_DIAGCODE")
            End If
            ' Formatted with a group separator, so 12345 units show as "12,345".
            rwClaim.Item("_UNITS") = CInt(rwClaim.Item("UNIT")).ToString("##,##0")  '_UNITS
            If idLastClaim = CInt(rwClaim.Item("IDCLAIMS")) Then
                rwClaim.Item("_ISFIRSTSERV") = False
            Else
                rwClaim.Item("_ISFIRSTSERV") = True
                idLastClaim = CInt(rwClaim.Item("IDCLAIMS"))
                If rwPrev IsNot Nothing Then
                    rwPrev.Item("_ISLASTSERV") = True
                End If
            End If
            rwClaim.Item("_BALANCE") = ""
            rwPrev = rwClaim
        Next
        If rwPrev IsNot Nothing Then
            rwPrev.Item("_ISLASTSERV") = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Loads PAYTYPE once, then for each transaction fills the amount text, type name, transaction
    ''' label, payer label, date text and the _ORDER sort key.
    ''' </summary>
    Private Sub Grid2FillPaynAdjColumns()
        Dim dv As DataView = DM.GetData("select * from PAYTYPE") 'load pay types
        Dim cID, sDate As String
        Dim i1 As Integer
        Dim rwPaynAdj As DataRow

        For Each rwPaynAdj In dvGrid2PaynAdj.Table.Rows
            rwPaynAdj.Item("_AMOUNT") = CDec(rwPaynAdj.Item("AMOUNT")).ToString("###,##0.00")
            rwPaynAdj.Item("_PNBTYPE3") = GetName(dv, CInt(rwPaynAdj.Item("IDPAYTYPE")))
            'ver3.02.21 remove hiding the name for co pays, NEED THE NAME (subtype) for transaction types

            Select Case CInt(rwPaynAdj.Item("PNBTYPE"))
                Case CN_PAYMENT_1
                    rwPaynAdj.Item("_PNBTYPE") = "Payment"
                Case CN_BILLED_2
                    rwPaynAdj.Item("_PNBTYPE") = "Billed"
                Case CN_ADJUSTMENTS_3
                    rwPaynAdj.Item("_PNBTYPE") = "Adjustments"
                Case CN_REFUND_4
                    rwPaynAdj.Item("_PNBTYPE") = "Refund"
                    rwPaynAdj.Item("_PNBTYPE3") = ""
                    ' Refunds display negated, so a stored 50 shows as "-50.00", and their type
                    ' name is blanked.
                    rwPaynAdj.Item("_AMOUNT") = (-CDec(rwPaynAdj.Item("AMOUNT"))).ToString("###,##0.00")
                Case CN_COPAY_5
                    rwPaynAdj.Item("_PNBTYPE") = "Co-Pay"
                Case CN_DEDUCTIBLE_BILLED_6
                    rwPaynAdj.Item("_PNBTYPE") = "Deduc-Bill"
                Case CN_DOCUMENT_7
                    rwPaynAdj.Item("_PNBTYPE") = "Document"
                Case CN_REASSIGN_8
                    rwPaynAdj.Item("_PNBTYPE") = "Reassign"
                Case CN_DEDUCTIBLE_PAYMENT_9
                    rwPaynAdj.Item("_PNBTYPE") = "Deduc-Pay"
                Case CN_PAT_RESPONSIBILITY_10
                    rwPaynAdj.Item("_PNBTYPE") = "Pat Respons"
                Case CN_INTEREST_RATE_11
                    rwPaynAdj.Item("_PNBTYPE") = "Int. Rate"
                Case CN_FILING_FEE_12
                    rwPaynAdj.Item("_PNBTYPE") = "Filing Fee"
                Case Else
                    mse("Er290")
                    rwPaynAdj.Item("_PNBTYPE") = "?"
            End Select

            ' Subtracting the id from 99999999 makes higher ids sort earlier; ID 42 gives
            ' "99999957".
            cID = (99999999 - CInt(rwPaynAdj.Item("ID"))).ToString("00000000")

            If CDate(rwPaynAdj.Item("PNBDATE")) = #1/1/1900# Then
                rwPaynAdj.Item("_PNBDATE") = "  /  /    "
                ' An undated prefix of "99999999" sorts after every dated prefix, so these rows
                ' fall to the end.
                cID = "99999999" & cID
            Else
                rwPaynAdj.Item("_PNBDATE") = CDate(rwPaynAdj.Item("PNBDATE")).ToString("MM/dd/yyyy")
                ' Each date part is subtracted from its maximum so that an ascending string sort
                ' puts later dates first. For 2023-03-15 this gives "7976" & "96" & "84" =
                ' "79769684"; with ID 42 the key becomes "7976968499999957".
                sDate = (9999 - CDate(rwPaynAdj.Item("PNBDATE")).Year).ToString("####") & (99 - CDate(rwPaynAdj.Item("PNBDATE")).Month).ToString("##") & (99 - CDate(rwPaynAdj.Item("PNBDATE")).Day).ToString("##")
                cID = sDate & cID
            End If

            i1 = CInt(rwPaynAdj.Item("PNBTYPE2"))
            Select Case i1
                Case CN_PRIMARY_1
                    rwPaynAdj.Item("_PNBTYPE2") = "Primary"
                Case CN_SECONDARY_2
                    rwPaynAdj.Item("_PNBTYPE2") = "Secondary"
                Case CN_TERTIARY_6
                    rwPaynAdj.Item("_PNBTYPE2") = "Tertiary"
                Case CN_INDEPENDENT_7
                    rwPaynAdj.Item("_PNBTYPE2") = "Independent"
                Case CN_PATIENT_3
                    rwPaynAdj.Item("_PNBTYPE2") = "Patient"
                Case CN_LAWYER_4
                    rwPaynAdj.Item("_PNBTYPE2") = "Lawyer"
                Case CN_DOCS_5
                    rwPaynAdj.Item("_PNBTYPE2") = ""
                    ' For document-payer rows, IDPAYTYPE is used as a document id, so the type
                    ' name is replaced with the document name.
                    rwPaynAdj.Item("_PNBTYPE3") = DM.PatDocs.GetDocName(CInt(rwPaynAdj.Item("IDPAYTYPE")))
                Case Else
                    mse("Er452:" & i1.ToString)
                    rwPaynAdj.Item("_PNBTYPE2") = "?"
            End Select


            rwPaynAdj.Item("_ORDER") = cID
        Next
    End Sub

    ' Helper: find PAYTYPE.ID by NAME, compared after normalizing
    Private Function GetPayTypeIdByName(ByVal payTypeName As String) As Integer
        ' Names are normalized on both sides, so case, surrounding spaces and hyphens against
        ' spaces do not matter: "contractual-write off " matches "CONTRACTUAL WRITE OFF". Returns
        ' 0 if the query fails or the user declines creation.
        Dim dv As DataView = DM.GetData("select ID, NAME from PAYTYPE")
        If dv Is Nothing Then Return 0

        For Each rw As DataRow In dv.Table.Rows
            If NormalizePayTypeName(CStr(rw("NAME"))) = NormalizePayTypeName(payTypeName) Then
                Return CInt(rw("ID"))
            End If
        Next

        If MessageBox.Show(
        "A ""Contractual Write Off"" adjustment type is required to process this transaction. Would you like to create it now?",
        "Missing Adjustment Type",
        MessageBoxButtons.YesNo,
        MessageBoxIcon.Question) <> DialogResult.Yes Then
            Return 0
        End If

        ' Id 0 requests a new row. The id returned by SaveRowById is passed back as is, but only a
        ' positive id reloads the type list and selects the new type.
        Dim rwNew As DataRow = DM.PayType.GetRowAddById(0)
        rwNew("NAME") = payTypeName.Trim()

        Dim newId As Integer = DM.PayType.SaveRowById(rwNew, 0)
        If newId > 0 Then
            CmType.ReloadData()
            CmType.Value = newId
        End If

        Return newId
    End Function

    Private Function NormalizePayTypeName(ByVal value As String) As String
        If value Is Nothing Then Return ""
        ' Example: " Write-Off" becomes "WRITE OFF".
        Return value.Trim().Replace("-", " ").ToUpper()
    End Function

    ''' <summary>
    ''' Linear search in which the first matching ID wins; returns "" when no row matches.
    ''' </summary>
    Private Function GetName(ByRef dv As DataView, ByRef id As Integer) As String
        'Find PayType Name by ID
        Dim rw As DataRow
        Dim sPay As String = ""
        For Each rw In dv.Table.Rows
            If CInt(rw.Item("ID")) = id Then
                sPay = CStr(rw.Item("NAME"))
                Exit For
            End If
        Next
        Return sPay
    End Function


    ''' <summary>
    ''' Needs a selected Grid1 row. The focus goes to the type list when IsPressedSaveAdj is set,
    ''' otherwise to the date.
    ''' </summary>
    Private Sub Grid2AddItem()
        If Grid1.CurrentRowIndex < 0 Then Exit Sub

        FormMode = C_NEW

        LoadDataBill()

        CalcTotals()

        SetControls()

        If IsPressedSaveAdj Then
            CmType.Focus()
        Else
            TxDate.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Needs a selected Grid2 row and takes the current transaction from the rwPaynAdj field.
    ''' FAmountValue and FTransactionValue record the starting values after SetControls has filled
    ''' the controls.
    ''' </summary>
    Private Sub Grid2EditItem()
        If Grid2.CurrentRowIndex < 0 Then Exit Sub

        FormMode = C_EDIT
        CalcTotals()
        SetControls()

        CmCheckReLoad(rwPaynAdj.Item("ID"), rwPaynAdj.Item("CHECKNO"))
        CmPMType.Value = CInt(rwPaynAdj.Item("IDPMTYPE"))
        FAmountValue = FirstAmount
        FTransactionValue = Trim(CmTransaction.Text)

        TxDate.Focus()
    End Sub

    Private Sub Grid2ShowItem()
        LoadDataBill()
        CalcTotals()
        SetControls()
    End Sub

    Public Sub Grid2DeleteItem()
        ' Column 0 holds the transaction ID, so the zero-width ID column must stay first; a
        ' non-positive id stops the delete.
        Dim i1 As Integer = CInt(Grid2.Item(Grid2.CurrentRowIndex, 0))
        If i1 <= 0 Then Exit Sub
        If MsgBox("Delete Payment for " & CDec(Grid2.Item(Grid2.CurrentRowIndex, 6)).ToString & " ?", CStl(292), C_MED) <> C_MB_YES Then Exit Sub

        ' The co-pay record id is looked up before the transaction is deleted and used afterwards
        ' to update its co-pay balance.
        Dim i2 As Integer = DM.GetIdCoPayPaynAdj(i1) 'This record will have coPayBalance!!!

        'delete Payment/Adjustments
        DM.PaynAdj.DeleteRowById(i1)

        DM.Checks.DeleteCheckPaynAdj(i1)

        'delete appropriate records from PAYNADJDETAILS table
        DM.Execute("DELETE FROM PAYNADJDETAILS where IDPAYNADJ = " & i1.ToString)

        'Update CoPayerBalance if relevant
        DM.UpdateCoPayBalance(i2)

        DM.UpdateClaimPaidFlag(IdClaim)

        DM.CalcClaimPaynAdjFlags(IdClaim)

        ' 2.8.470
        If CInt(dvGrid2PaynAdj.Item(Grid2.CurrentRowIndex).Item("PNBTYPE")) = CN_INTEREST_RATE_11 Then
            DM.Execute("DELETE FROM INTPERCENT WHERE IDPAYNADJ = " & i1.ToString)
        End If

        ' Claim balances are recomputed only after all dependent rows are gone. The form is then
        ' marked as changed and the deletion is written to the audit trail.
        DM.UpdateClaimBalances(IdClaim, IdPatient)

        RF.RefreshData(RF.C_PaynAdj, -1)

        IsDataChanged = True

        SaveAuditTrailData("Transaction Deleted")
    End Sub

End Class
