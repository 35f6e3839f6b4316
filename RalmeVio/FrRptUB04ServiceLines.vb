' Builds a spreadsheet of unpaid UB-04 claim service lines for a chosen date range and saves it to
' a folder the user picks. The OK handler checks the range with CheckData, then LoadData runs one
' joined query over transactions and their claims, filtered by service date or file date. LoadData
' then fills the PAID, ADJUSTED and BALANCE columns row by row, using getPaid and getAdjusted,
' which each run their own sum query per transaction. The finished view becomes a single ClosedXML
' worksheet, which is saved and then opened in Excel.
Imports ClosedXML.Excel
Public Class FrRptUB04ServiceLines
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' CheckData shows no message when it fails; it only moves focus or returns False, so the
        ' click simply does nothing.
        If Not CheckData() Then Exit Sub
        Dim dv As DataView = LoadData()
        ' A Nothing view ends the click silently, while an empty view tells the user that no rows
        ' matched.
        If dv Is Nothing Then
            Exit Sub
        Else
            If dv.Count = 0 Then
                MsgBox("no data matches your search criteria")
                Exit Sub
            End If
        End If

        Dim wb As New XLWorkbook
        ' The sheet is built from a table copy of the view, so it holds the PAID, ADJUSTED and
        ' BALANCE values computed in LoadData.
        wb.Worksheets.Add(dv.ToTable, "UB-04 Report")
        With New FolderBrowserDialog
            If .ShowDialog = DialogResult.OK Then
                ' The name starts with a backslash because it is appended directly to the selected
                ' folder path, and the timestamp keeps runs from different seconds apart.
                Dim fn As String = String.Format("\melvenia_ub04_report_{0}.xlsx", Now.ToString("dd_MM_yyyy_hh_mm_ss"))
                wb.SaveAs(.SelectedPath & fn)
                MsgBox("Report generated at :" & vbCrLf & .SelectedPath & fn)
                Try
                    ' Quoting the path keeps a folder name with spaces as one argument. A failed
                    ' start only shows a message, and the saved file is kept.
                    Diagnostics.Process.Start("excel.exe", """" & .SelectedPath & fn & """")
                Catch ex As Exception
                    MsgBox("Microsoft Excel is missing or not configured at windows Path properly")
                End Try
            End If
            .Dispose()
        End With
        wb.Dispose()

    End Sub

    Private Function LoadData() As DataView

        ' PAID, ADJUSTED and BALANCE start as zero literals only so the columns exist for the loop
        ' below to overwrite. The base filter keeps only UB-04 claims not marked paid.
        Dim sql = "SELECT T.ID as ID, " &
            "F.FACILITY AS FACILITYNAME, " &
            "P1.PAN, " &
            "I.CODE, " &
            "CONCAT( TRIM(P1.LASTNAME),', ',TRIM(P1.FIRSTNAME)) AS PATIENTNAME, " &
            "C.FILEDATE, " &
            "BILLTYPES.CODE AS TYPEOFBILL, " &
            "C.HOSPFROM AS ADMITDATE, " &
            "SUBSTR(ADMHR.NAME,1,2) AS ADMITHOUR, " &
            "0 AS ADMITTYPE, " &
            "ADMSOURCE.CODE AS ADMITSOURCE, " &
            "ADMITDX.CODE AS ADMITDXCODE, " &
            "SUBSTR(ADMDIS.NAME,1,2) AS DISCHARGEHOUR, " &
            "PATSTAT.CODE AS PATSTATCODE, " &
            "PRINDIAG.CODE AS PRINDIAGCODE, " &
            "POACODES.CODE AS POA, " &
            "CONCAT(TRIM(ATTENDING.LASTNAME),', ',TRIM(ATTENDING.FIRSTNAME)) AS ATTENDINGDOCTOR, " &
            "CONCAT_WS('\n',TRIM(I.NAME),TRIM(I.ADDRESS),TRIM(I.ADDRESS2)) AS PAYERADDRESS, " &
            "CONCAT_WS('\n',TRIM(I.PHONE),TRIM(I.FAX),TRIM(I.CONTACT)) AS PAYERPHONE, " &
            "P2.DOB AS DOB, " &
            "CONCAT(TRIM(IDET.LASTNAME),', ', TRIM(IDET.FIRSTNAM)) AS INSUREDNAME, " &
            "IDET.IDNO AS POLICYID, " &
            "T.SERVFROM AS DOS,REVCODES.CODE AS REVENUECODE,HPPS.CODE AS HPPSCODE, " &
            "T.UNITSCHARG AS CHARGE, " &
            "ATTENDING.PROVNPI AS ATTENDINGNPI, " &
            "0.00 AS PAID, " &
            "0.00 AS ADJUSTED, " &
            "0.00 AS BALANCE " &
            "FROM TRANSACT T " &
            "INNER JOIN CLAIMS C ON C.ID = T.IDCLAIMS " &
            "LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY " &
            "LEFT JOIN PATIENT1 P1 ON P1.ID = T.IDPATIENT " &
            "LEFT JOIN PATIENT2 P2 ON P2.ID = T.IDPATIENT " &
            "LEFT JOIN INSURDETAILS IDET ON IDET.ID = C.IDINSURDET " &
            "LEFT JOIN INSUR I ON I.ID = IDET.IDINSUR " &
            "LEFT JOIN ADMHR ON ADMHR.ID = C.IDADMHR " &
            "LEFT JOIN ADMHR ADMDIS ON ADMDIS.ID = C.IDDISCRGHR " &
            "LEFT JOIN UBPROCS ON UBPROCS.IDCLAIMS = C.ID " &
            "LEFT JOIN DIAGNOS ADMITDX ON ADMITDX.ID = UBPROCS.IDADMITDX " &
            "LEFT JOIN PATSTAT ON PATSTAT.ID = C.IDPATSTAT " &
            "LEFT JOIN DIAGNOS PRINDIAG ON PRINDIAG.ID = C.IDPRINDIAG " &
            "LEFT JOIN POACODES ON POACODES.ID = C.IDPOAPRIN " &
            "LEFT JOIN PHYS ATTENDING ON ATTENDING.ID = C.IDATNDPROV " &
            "LEFT JOIN UBREVS REVCODES ON REVCODES.ID = T.IDUBREV " &
            "LEFT JOIN UBCODES HPPS ON HPPS.ID = T.IDUBCODE " &
            "LEFT JOIN BILLTYPES ON BILLTYPES.ID = C.IDBILLTYPE " &
            "LEFT JOIN ADMSOURCE ON ADMSOURCE.ID = C.IDADMSRC " &
            "WHERE C.ISUB04 AND NOT C.PAID"

        ' Select Case True takes the first checked radio button. If neither is checked, no date
        ' filter is added.
        Select Case True
            Case RbDateOfService.Checked
                sql &= String.Format(" AND T.SERVFROM BETWEEN {0} AND {1} ", DtoC(TxDateFrom.Value), DtoC(TxDateTo.Value))
            Case RbFileDate.Checked
                sql &= String.Format(" AND C.FileDate BETWEEN {0} AND {1} ", DtoC(TxDateFrom.Value), DtoC(TxDateTo.Value))
        End Select
        Dim dv As DataView = DM.GetData(sql)
        If dv Is Nothing Then Return (Nothing)
        ' Each row costs two extra queries, keyed by its transaction ID.
        For x = 0 To dv.Count - 1
            dv(x)("PAID") = getPaid(CInt(dv(x)("ID")))
            dv(x)("ADJUSTED") = getAdjusted(CInt(dv(x)("ID")))
            ' Example: a charge of 100.00 with 60.00 paid and 15.00 adjusted gives the string
            ' "25.00".
            dv(x)("BALANCE") = (CDec(dv(x)("CHARGE")) - CDec(dv(x)("PAID")) - CDec(dv(x)("ADJUSTED"))).ToString("0.00")
        Next
        Return (dv)
    End Function
    Private Function CheckData() As Boolean
        ' A date still at this literal counts as not entered, and focus moves to that field.
        If TxDateFrom.Value = #12/30/1899# Then
            TxDateFrom.Focus()
            Return (False)
        End If
        If TxDateTo.Value = #12/30/1899# Then
            TxDateTo.Focus()
            Return (False)
        End If
        ' Equal dates pass, so a one-day range is allowed.
        If TxDateTo.Value < TxDateFrom.Value Then
            Return (False)
        End If
        Return (True)
    End Function
    ''' <summary>
    ''' Sums detail amounts whose header has type 1, while getAdjusted uses type 3. ifnull turns a
    ''' transaction with no matching rows into 0.
    ''' </summary>
    Private Function getPaid(ByVal idTransact As Integer) As Decimal
        Return DM.GetDataFieldDec("SELECT ifnull(SUM(PDET.AMOUNT),0) as paid FROM TRANSACT T INNER JOIN PAYNADJDETAILS PDET ON PDET.IDTRANSACT = T.ID LEFT JOIN PAYNADJ P on P.ID = PDET.IDPAYNADJ WHERE P.PNBTYPE = 1 AND T.ID = " & idTransact.ToString)
    End Function
    Private Function getAdjusted(ByVal idTransact As Integer) As Decimal
        Return DM.GetDataFieldDec("SELECT ifnull(SUM(PDET.AMOUNT),0) as ADJ FROM TRANSACT T INNER JOIN PAYNADJDETAILS PDET ON PDET.IDTRANSACT = T.ID LEFT JOIN PAYNADJ P on P.ID = PDET.IDPAYNADJ WHERE P.PNBTYPE = 3 AND T.ID = " & idTransact.ToString)
    End Function
    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
End Class
