' Edits a named auto-code set for hospital claims: a header row holding the name, principal and
' admitting diagnoses and total charge, plus a list of service lines. The constructor takes the
' set's id (0 for a new set), loads the lookup combos and any existing header, then queries the
' stored service lines into dvTransact. That view is shared state for the grid, the running total,
' adding and deleting lines, and saving. Saving writes the header first so its id is known, then
' replaces every stored line for that id with the rows currently in the view.
Partial Public Class FrAutoCodesEditUB
    Inherits bsFormOkCancel
    ''' <summary>
    ''' In-memory service lines for this set; the grid, the total and the save all read from this
    ''' one view.
    ''' </summary>
    Private dvTransact As DataView
    ''' <summary>
    ''' Zero means a new set. It is replaced by the id returned on the first save so that the
    ''' service lines point to the header.
    ''' </summary>
    Private IdAutoCode As Integer = 0

    Public Sub New(ByVal nId As Integer)
        IdAutoCode = nId
        InitializeComponent()
        FormNew()
    End Sub
    ''' <summary>
    ''' The combos are reloaded before the header values are assigned, so that the stored ids
    ''' resolve to entries in their lists.
    ''' </summary>
    Public Sub FormNew()
        BtICD9Converter.Visible = Main.LC_ICD9Converter
        CmHPPS.ReloadData()
        CmUBRev.ReloadData()
        CmModif1.ReloadData()
        CmModif2.ReloadData()
        CmModif3.ReloadData()
        CmPrincipalDiagnos.SetData_ICD10()
        CmAdmitDXDiagnos.SetData_ICD10()
        ' With no id yet, the header controls keep their defaults, and the lines query runs with 0
        ' as the key.
        If IdAutoCode > 0 Then
            Dim dr As DataRow = Main.DM.AutoCodes.GetRowById(IdAutoCode)
            CmPrincipalDiagnos.Value = dr("IDPRINCIPLEDIAG")
            CmAdmitDXDiagnos.Value = dr("IDADMITDIAG")
            TxName.Text = dr("NAME").ToString.Trim
        End If
        If LoadDataTransact() = True Then GridTransactInit()
    End Sub
    ''' <summary>
    ''' When false, it copies the selected UB code's default units, fee and any missing modifiers.
    ''' When true, it scales the fee by units: fee 100 over 4 units with 2 units entered gives
    ''' (100/4)*2 = 50.
    ''' </summary>
    Private Sub CalculateUnitsOrDays(ByVal IsChangeUnits As Boolean)
        If CmUBRev.Value > 0 Then
            Dim dr As arUbCodes.drUBCode = Main.DM.UBCodes.GetUBCode(CmHPPS.Value)
            If IsChangeUnits Then
                ' A code with zero units is skipped, which avoids a division by zero; the dollars
                ' are left as they were.
                If dr.Units <> 0 Then TxDollars.Value = (dr.Fee / dr.Units) * TxUnits.Value
            Else
                TxUnits.Value = dr.Units
                TxDollars.Value = dr.Fee
                ' Modifiers the user has already chosen are kept; only empty ones take the code's
                ' defaults.
                If CmModif1.Value = 0 Then CmModif1.Value = dr.IdModifier1
                If CmModif2.Value = 0 Then CmModif2.Value = dr.IdModifier2
                If CmModif3.Value = 0 Then CmModif3.Value = dr.IdModifier3
            End If
        End If
    End Sub
    Private Sub CmUBRev_ValueChanged() Handles CmHPPS.ValueChanged, CmUBRev.ValueChanged
        CalculateUnitsOrDays(False)
    End Sub

    ''' <summary>
    ''' Restores the entry controls to defaults, with one unit rather than zero.
    ''' </summary>
    Private Sub ResetForm()
        CmHPPS.Value = C_ID_EMPTY
        CmUBRev.Value = C_ID_EMPTY
        CmModif1.Value = C_ID_EMPTY
        CmModif2.Value = C_ID_EMPTY
        CmModif3.Value = C_ID_EMPTY
        TxDollars.Value = 0.0
        TxUnits.Value = 1
        TxNonCovered.Value = 0.0
    End Sub
    Private Sub TxUnits_ValueChanged() Handles TxUnits.ValueChanged
        CalculateUnitsOrDays(True)
    End Sub
    ''' <summary>
    ''' Sums DOLLARS over the rows the view currently shows, so deleted rows drop out. For example,
    ''' 1234.5 is shown as "$ 1,234.50".
    ''' </summary>
    Private Sub UpdateTotalCharge()
        Dim nTot As Decimal = 0
        Dim dwTrans As DataRowView
        If dvTransact IsNot Nothing Then
            For i As Integer = 0 To dvTransact.Count - 1
                dwTrans = dvTransact(i)
                nTot += CDec(dwTrans("DOLLARS"))
            Next
        End If
        TxTotalCharge.Text = "$ " & nTot.ToString("###,##0.00").Trim
    End Sub
    ''' <summary>
    ''' The joins add the display codes for the grid, and IFNULL turns missing lookups into empty
    ''' text. Returns false only when no view comes back, and the grid is then not set up.
    ''' </summary>
    Private Function LoadDataTransact() As Boolean

        ' ---SERVICES LINES - HOSPITAL---
        dvTransact = Main.DM.GetData("SELECT CT.*, " &
                                        "IFNULL(HPPS.CODE,'') AS HPPSCODE, " &
                                        "IFNULL(REVCODES.CODE,'') AS REVCODE," &
                                        "IFNULL(MOD1.CODE,'') AS MODIFIER1, " &
                                        "IFNULL(MOD2.CODE,'') AS MODIFIER2," &
                                        "IFNULL(MOD3.CODE,'') AS MODIFIER3 " &
                                     "FROM CLAIMSAUTOCODESTRANSACT CT " &
                                            "LEFT JOIN UBCODES AS HPPS ON HPPS.ID = CT.IDHPPSCODE " &
                                            "LEFT JOIN UBREVS AS REVCODES ON REVCODES.ID = CT.IDREVCODE " &
                                            "LEFT JOIN MODIFIER AS MOD1 ON MOD1.ID = CT.IDMODIF1 " &
                                            "LEFT JOIN MODIFIER AS MOD2 ON MOD2.ID = CT.IDMODIF2 " &
                                            "LEFT JOIN MODIFIER AS MOD3 ON MOD3.ID = CT.IDMODIF3 " &
                                      "WHERE CT.IDCLAIMSAUTOCODES = " & IdAutoCode.ToString & " " &
                                      "ORDER BY 1")
        If dvTransact IsNot Nothing Then
            UpdateTotalCharge()
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub GridTransactInit()
        GridTransact.Clear()
        Dim br As New bsDataGrid.bsBrowseInfo
        GridTransact.TableStyles(0).MappingName = dvTransact.Table.TableName
        ' A width of 0 hides the ID column while keeping it available for sorting.
        br.AddTextColumn("ID", "ID", 0)
        br.AddTextColumn("REVCODE", "Revenue", 115)
        br.AddTextColumn("HPPSCODE", "HPPS", 115)
        br.AddTextColumn("MODIFIER1", "Modifier 1", 55)
        br.AddTextColumn("MODIFIER2", "Modifier 2", 55)
        br.AddTextColumn("MODIFIER3", "Modifier 3", 55)
        br.AddTextColumn("UNITS", "Units", 60)
        br.AddTextColumn("DOLLARS", "Dollars", 70)
        br.AddTextColumn("NONCOVERED", "Non-Covered", 70)
        dvTransact.AllowNew = True
        dvTransact.Sort = "[ID]"
        Me.GridTransact.InitializeColumns(br)
        GridTransact.DataSource = dvTransact
    End Sub
    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click
        If CmUBRev.Value = 0 Then
            CmUBRev.Focus()
        Else
            AddLine()
            CmUBRev.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each new line stores both the ids, which are used on save, and the code texts, which the
    ''' grid shows in place of the joined columns.
    ''' </summary>
    Private Sub AddLine()
        Dim dwtrans As DataRowView
        '------------- TRANSACTIONS -------------------------
        dwtrans = dvTransact.AddNew()
        dwtrans("IDCLAIMSAUTOCODES") = IdAutoCode
        dwtrans("IDMODIF1") = CmModif1.Value
        dwtrans("IDMODIF2") = CmModif2.Value
        dwtrans("IDMODIF3") = CmModif3.Value
        dwtrans("HPPSCODE") = CmHPPS.Text
        dwtrans("REVCODE") = CmUBRev.Text
        dwtrans("MODIFIER1") = CmModif1.Text
        dwtrans("MODIFIER2") = CmModif2.Text
        dwtrans("MODIFIER3") = CmModif3.Text
        dwtrans("IDREVCODE") = CmUBRev.Value
        dwtrans("IDHPPSCODE") = CmHPPS.Value
        dwtrans("DOLLARS") = TxDollars.Value
        dwtrans("UNITS") = TxUnits.Value
        dwtrans("NONCOVERED") = TxNonCovered.Value
        ' EndEdit commits the pending row so it is counted in the total and the row count.
        dwtrans.EndEdit()
        UpdateTotalCharge()
        ' Selects the row at the last index, which is taken to be the row just added.
        GridTransact.SelectRow(dvTransact.Count - 1)
    End Sub
    Private Sub SaveData()
        Dim dr As DataRow
        If IdAutoCode > 0 Then
            dr = Main.DM.AutoCodes.GetRowById(IdAutoCode)
        Else
            dr = Main.DM.AutoCodes.GetNewRow()
        End If
        dr("NAME") = TxName.Text.Trim
        ' Substring(1) removes only the "$", so the stored text keeps the leading space and the
        ' thousands separators.
        dr("TOTALCHARG") = TxTotalCharge.Text.Substring(1)
        dr("IDPRINCIPLEDIAG") = CmPrincipalDiagnos.Value
        dr("IDADMITDIAG") = CmAdmitDXDiagnos.Value
        dr("ISICD10") = True
        dr("ISUB04") = True
        ' The header must be saved before the lines, because a new set only gets its id here.
        IdAutoCode = Main.DM.AutoCodes.SaveRowById(dr, IdAutoCode)

        SaveDataServices()
    End Sub
    Private Sub SaveDataServices()
        ' ---SERVICES LINES - HOSPITAL---
        Main.DM.Execute("DELETE FROM CLAIMSAUTOCODESTRANSACT where IDCLAIMSAUTOCODES = " & IdAutoCode.ToString)
        Dim drTrans As DataRow
        For i As Integer = 0 To dvTransact.Count - 1
            drTrans = Main.DM.AutoCodesTransact.GetNewRow()
            drTrans("IDCLAIMSAUTOCODES") = IdAutoCode
            drTrans("IDREVCODE") = dvTransact.Item(i)("IDREVCODE")
            drTrans("IDHPPSCODE") = dvTransact.Item(i)("IDHPPSCODE")
            drTrans("UNITS") = dvTransact.Item(i)("UNITS")
            drTrans("DOLLARS") = dvTransact.Item(i)("DOLLARS")
            drTrans("NONCOVERED") = dvTransact.Item(i)("NONCOVERED")
            drTrans("IDMODIF1") = dvTransact.Item(i)("IDMODIF1")
            drTrans("IDMODIF2") = dvTransact.Item(i)("IDMODIF2")
            drTrans("IDMODIF3") = dvTransact.Item(i)("IDMODIF3")
            Main.DM.AutoCodesTransact.SaveRow(drTrans)
        Next
    End Sub
    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' A name is required; an empty name returns focus to the name box instead of saving.
        If TxName.Text.Trim.Length = 0 Then
            TxName.Focus()
        Else
            SaveData()
        End If
    End Sub
    Private Sub BtDeleteProcLine_Click(sender As Object, e As EventArgs) Handles BtDeleteProcLine.Click
        DeleteProcLine()
        UpdateTotalCharge()
    End Sub
    Private Sub DeleteProcLine()
        If GridTransact.CurrentRowIndex >= 0 Then
            ' Marking the row deleted hides it from the view, so both the total and the save loop
            ' skip it.
            dvTransact(GridTransact.CurrentRowIndex).Delete()
        End If
    End Sub
End Class
