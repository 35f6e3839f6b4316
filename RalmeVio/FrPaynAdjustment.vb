Imports System.Windows.Forms
''' <summary>
''' Form that lists the services on a patient's open claims (nonzero balance, not paid), with each
''' claim's remaining balance on its first service row and totals above the grid; a selected row can
''' be opened, and the Batch button opens a batch window for the same patient.
''' </summary>
Public Class FrPaynAdjustment
    Inherits bsFormRf

    Public Sub New()
        _New()
    End Sub
    ''' <summary>
    ''' IdPatient must be set before _New, because FormNew runs LoadData, which builds every query
    ''' from it; the parameterless constructor leaves it at 0.
    ''' </summary>
    Public Sub New(ByVal nIdPatient As Integer)
        IdPatient = nIdPatient
        _New()
    End Sub
    ''' <summary>
    ''' Designer controls are created first because FormNew sizes, fills and positions them.
    ''' </summary>
    Private Sub _New()
        Call InitializeComponent()
        Call FormNew()
    End Sub

    Public IdPatient As Integer
    ''' <summary>
    ''' Stays False until GridInit has added columns, so RePos, which also runs on every Resize,
    ''' does not resize columns that do not exist yet.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private nPatPortion As Decimal
    Private dvClaims As DataView
    Private PatDef As arPatDefaults.drPatDefault

    Private Sub FormNew()

        ' The wait cursor set here stays until FormShown restores it.
        Cursor = Cursors.WaitCursor
        SuspendLayout()

        Text = "Payments and Adjustments"
        SetSize(430, 320, 388, 241)

        Left += Main.GetRandPos()
        Top += Main.GetRandPos()
        IsUseDataPaynAdj = True
        PcUgol.Image = Main.IC.Ugol

        ' When LoadData returns False the grid gets no columns or data source, and IsGridFilled
        ' stays False.
        If LoadData() Then
            Call GridInit()
        End If


        Call SetControls()
        Call RePos()
        Call Main.WaitDelete()
        ResumeLayout(False)

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        Cursor = Cursors.Default
        Grid1.Focus()

    End Sub

    Private Sub SetControls()

        ' The diagnostic button appears only in developer mode.
        If Main.IsDev Then
            BtDiag.Visible = True
        Else
            BtDiag.Visible = False
        End If

    End Sub
    Private Sub BtDiagClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDiag.Click
        BtDiag.ShowPatientInfo(IdPatient)
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.DoubleClick

        ' CurrentRowIndex is -1 when the grid has no current row, for example when it is empty.
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        OpenItem()

    End Sub
    Private Sub BtOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOpen.Click
        If Grid1.CurrentRowIndex = -1 Then Exit Sub

        OpenItem()
    End Sub
    Private Sub BtBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBatch.Click
        Main.WaitShow()
        ' The batch form receives the same patient id; clearing Frm afterwards only drops the
        ' local reference.
        Dim Frm As New FrPaynAdjBatch(IdPatient)
        Main.RF.Run(Frm)
        Frm = Nothing
    End Sub
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        If e.KeyChar = Chr(13) Then OpenItem()
    End Sub
    ''' <summary>
    ''' Enter is caught here, before the form's own dialog-key handling, while the grid is active;
    ''' returning True marks it handled. With no current row it falls through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If ActiveControl Is Grid1 Then

            Select Case keyData
                Case Keys.Enter

                    If Grid1.CurrentRowIndex >= 0 Then
                        Call OpenItem()
                        Return True
                    End If

            End Select

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    ''' <summary>
    ''' The grid is detached first because LoadData replaces dvClaims with a new view; it is then
    ''' bound to the new one. The mapping name set in GridInit still has to match the new table's
    ''' name.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        Grid1.DataSource = Nothing
        LoadData()
        Grid1.DataSource = dvClaims
        Grid1.Refresh()
    End Sub
    ''' <summary>
    ''' Reads grid column 3 of the current row as the payment id and opens FrPatPaynAdj only for
    ''' positive values. The index depends on the order of the Add calls in GridInit.
    ''' </summary>
    Sub OpenItem()

        If Grid1.CurrentRowIndex < 0 Then Exit Sub

        Cursor = Cursors.WaitCursor
        Dim IdPayn As Integer = CInt(Grid1.Item(Grid1.CurrentRowIndex, 3))

        If IdPayn > 0 Then

            Dim Frm As New FrPatPaynAdj(IdPayn, IdPatient)
            Main.RF.Run(Frm)
            Frm = Nothing

        End If

        Cursor = Cursors.Default


    End Sub
    Private Function LoadData() As Boolean

        PatDef = Main.DM.GetPatientDefData(IdPatient)

        ' Left joins keep services that have no diagnosis or procedure; the resulting DBNull codes
        ' are turned into empty text by UpdateFields. Ordering by IDCLAIMS, then ID, keeps each
        ' claim's services together, which UpdateFields needs to mark first and last rows.
        dvClaims = Main.DM.GetData("select " _
                 & "TRANSACT.ID" _
                 & ", TRANSACT.IDCLAIMS" _
                 & ", TRANSACT.SERVFROM" _
                 & ", TRANSACT.IDDIAGNOS" _
                 & ", DIAGNOS.CODE as _DIAGCODE" _
                 & ", TRANSACT.IDPROCCODE" _
                 & ", PROCCODE.CODE as _PROCCODE" _
                 & ", TRANSACT.UNITSDAYS as UNIT" _
                 & " from TRANSACT" _
                 & " left join DIAGNOS on TRANSACT.IDDIAGNOS=DIAGNOS.ID" _
                 & " left join PROCCODE on TRANSACT.IDPROCCODE=PROCCODE.ID" _
                 & " where TRANSACT.IDCLAIMS in (select ID from CLAIMS where CLAIMS.BALANCE<>0 and !CLAIMS.PAID and CLAIMS.IDPATIENT=" & IdPatient.ToString.Trim & ")" _
                 & " order by 2,1")

        If dvClaims Is Nothing Then Return False

        ' Add(name) creates String columns, so the first/last flags are stored as "True"/"False"
        ' text and read back with CBool.
        dvClaims.Table.Columns.Add("_DOS")
        dvClaims.Table.Columns.Add("_DIAG")
        dvClaims.Table.Columns.Add("_PROC")
        dvClaims.Table.Columns.Add("_UNITS")
        dvClaims.Table.Columns.Add("_ISFIRSTSERV")
        dvClaims.Table.Columns.Add("_ISLASTSERV")
        dvClaims.Table.Columns.Add("_BALANCE")

        UpdateFields()

        Dim nTotalCharg As Decimal

        nPatPortion = 0D

        ' zove se totalCharg
        Dim dvClaimsBalance As DataView = Main.DM.GetData("select ID as IDCLAIMS, TOTALCHARG" _
                                                              & " from CLAIMS" _
                                                              & " where IDPATIENT=" & IdPatient.ToString _
                                                              & " and CLAIMS.BALANCE<>0 and !PAID ")
        Dim Row As DataRow

        ' Sums the total charges of every open claim of the patient.
        For Each Row In dvClaimsBalance.Table.Rows
            nTotalCharg += CDec(Row.Item("TOTALCHARG"))
        Next

        ' Sums AMOUNT per claim, counting only the listed PNBTYPE values; "group by 1" groups on
        ' the first selected column, IDCLAIMS.
        Dim dvPaynAdj As DataView = Main.DM.GetData("select" _
                                                              & " IDCLAIMS, sum(AMOUNT) as AMOUNT" _
                                                              & " from PAYNADJ where IDCLAIMS" _
                                                              & " in (select ID from CLAIMS where IDPATIENT=" & IdPatient.ToString _
                                                              & " and CLAIMS.BALANCE<>0 and !PAID)" _
                                                              & " and PNBTYPE in (1,3,4,5,6,7) group by 1")

        Dim nTotalPaynAdj As Decimal

        For Each Row In dvPaynAdj.Table.Rows
            nTotalPaynAdj += CDec(Row.Item("AMOUNT"))
        Next


        nPatPortion = Main.DM.GetPatientPortionByPatient(IdPatient)

        ' Balance is total charges minus the summed amounts, for example 500 - 120 gives "$
        ' 380.00"; the format puts in thousands separators and always two decimals, so 1234.5
        ' shows as "1,234.50".
        TxBalance.Text = "$ " & (nTotalCharg - nTotalPaynAdj).ToString("###,##0.00")
        TxPatPortion.Text = "$ " & nPatPortion.ToString("###,##0.00")

        ' Each claim's balance is written only on its first service row; the other rows keep the
        ' empty text set in UpdateFields. A claim charged 200 with 50 in matching amounts shows
        ' "150.00", and a claim with no PAYNADJ row shows its full charge.
        For Each Row In dvClaims.Table.Rows

            If CBool(Row.Item("_ISFIRSTSERV")) Then

                Dim IdClaims As Integer = CInt(Row.Item("IDCLAIMS"))
                Dim ClaimBal As Decimal = 0

                For Each Row1 As DataRow In dvClaimsBalance.Table.Rows

                    If CInt(Row1.Item("IDCLAIMS")) = IdClaims Then
                        ClaimBal = CDec(Row1.Item("TOTALCHARG"))
                        Exit For
                    End If

                Next

                For Each Row1 As DataRow In dvPaynAdj.Table.Rows

                    If CInt(Row1.Item("IDCLAIMS")) = IdClaims Then
                        ClaimBal -= CDec(Row1.Item("AMOUNT"))
                        Exit For
                    End If

                Next

                Row("_BALANCE") = ClaimBal.ToString("###,##0.00")

            End If

        Next

        ' The PAN and name come from the first patient lookup, the date of birth from the second.
        Row = Main.DM.Patient.GetRowById1(IdPatient)
        Dim RowPat As DataRow = Main.DM.Patient.GetRowById2(IdPatient)

        LbPan.Text = CStr(Row.Item("PAN"))
        LbName.Text = Main.DM.Patient.GetFullName(Row)
        LbDOB.Text = CDate(RowPat.Item("DOB")).ToString("M/d/yyyy")

        Return True

    End Function
    Private Sub GridInit()

        ' The table style applies only when its MappingName equals the bound table's name.
        Grid1.TableStyles(0).MappingName = dvClaims.Table.TableName

        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.AddColumnLastRowInGroup("_ISLASTSERV")
        Grid1.AddColumnFirstRowInGroup("_ISFIRSTSERV")
        Grid1.AddGroupColumn("IDCLAIMS")

        Grid1.AddTextColumn("_DOS", "DoS", 65, 65, True)
        Grid1.AddTextColumn("_DIAG", "Diag", 60, 250, True)
        Grid1.AddTextColumn("_PROC", "Proc", 60, 250, True)
        Grid1.AddTextColumn("_UNITS", "Units", 60, 250, True)
        Grid1.AddTextColumn("_BALANCE", "Balance   ", 65, 250, True)

        ' Right-aligns the ninth column style; reordering the Add calls above changes which column
        ' this hits.
        Grid1.TableStyles(0).GridColumnStyles(8).Alignment = System.Windows.Forms.HorizontalAlignment.Right

        ' Sorting is turned off because the first/last flags describe adjacent rows in query
        ' order, and a re-sort would break the claim groups.
        Grid1.TableStyles(0).AllowSorting = False
        Grid1.DataSource = dvClaims
        Grid1.TableStyles(0).GridLineStyle = DataGridLineStyle.None
        Grid1.HideHorizScrollBar()

        IsGridFilled = True

    End Sub
    ''' <summary>
    ''' Walks the rows in query order, filling the display columns and marking the first and last
    ''' service of each claim. Row2 holds the previous row. For claims 7, 7, 9 the first flags come
    ''' out True, False, True and the last flags False, True, True. An empty table is left
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateFields()

        Dim Row1 As DataRow = Nothing
        Dim Row2 As DataRow = Nothing

        Dim nId As Integer = -1

        For Each Row1 In dvClaims.Table.Rows

            Row1("_ISLASTSERV") = False

            ' The 1/1/1900 date is shown as a blank date mask instead of a real date.
            If CDate(Row1.Item("SERVFROM")) = #1/1/1900# Then
                Row1("_DOS") = "  /  /    "
            Else
                Row1("_DOS") = CDate(Row1.Item("SERVFROM")).ToString("MM/dd/yyyy")
            End If

            If TypeOf (Row1.Item("_PROCCODE")) Is DBNull Then
                Row1("_PROC") = ""
            Else
                Row1("_PROC") = Row1.Item("_PROCCODE")
            End If

            If TypeOf (Row1.Item("_DIAGCODE")) Is DBNull Then
                Row1("_DIAG") = ""
            Else
                Row1("_DIAG") = Row1.Item("_DIAGCODE")
            End If

            ' Units get thousands separators, so 1500 becomes "1,500".
            Row1("_UNITS") = CInt(Row1.Item("UNIT")).ToString("##,##0")

            ' A change of IDCLAIMS from the previous row starts a new group and closes the
            ' previous one by marking its last row.
            If nId = CInt(Row1.Item("IDCLAIMS")) Then
                Row1("_ISFIRSTSERV") = False
            Else

                Row1("_ISFIRSTSERV") = True
                nId = CInt(Row1.Item("IDCLAIMS"))

                If Not Row2 Is Nothing Then
                    Row2("_ISLASTSERV") = True
                End If

            End If

            Row1("_BALANCE") = ""
            Row2 = Row1

        Next

        ' The final row always ends the last group.
        If Not Row2 Is Nothing Then
            Row2("_ISLASTSERV") = True
        End If

    End Sub
    Private Sub FormResize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        RePos()
    End Sub
    ''' <summary>
    ''' Buttons sit 10 pixels above the bottom edge, with Open and Batch on the left 8 pixels apart
    ''' and Close on the right. The grid box fills the space between the header area and the
    ''' buttons, and the grid sits inside it with a 5-pixel margin.
    ''' </summary>
    Public Overrides Sub RePos()

        SuspendLayout()
        Dim nTop As Integer = ClientSize.Height - BtClose.Height - 10
        Dim nLeft As Integer = 10

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtOpen.Left = nLeft
        BtOpen.Top = nTop
        nLeft += BtOpen.Width + 8

        BtBatch.Left = nLeft
        BtBatch.Top = nTop

        BtClose.Left = ClientSize.Width - BtClose.Width - 10
        BtClose.Top = nTop

        BxGrid.Left = 10
        BxGrid.Top = Main.GetScrWidth(65)
        BxGrid.Width = ClientSize.Width - 20
        BxGrid.Height = ClientSize.Height - BxGrid.Top - BtBatch.Height - 20

        Grid1.Left = BxGrid.Left + 5
        Grid1.Top = BxGrid.Top + 5
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        ' The two totals and their labels are kept right-aligned to the client edge.
        TxPatPortion.Left = ClientSize.Width - 10 - TxPatPortion.Width
        TxBalance.Left = ClientSize.Width - 10 - TxBalance.Width

        LbPatPortion.Left = TxPatPortion.Left - LbPatPortion.Width - 5
        LbBalance.Left = TxBalance.Left - LbBalance.Width - 5

        If IsGridFilled Then Grid1.ResizeColumns()
        ResumeLayout(False)

    End Sub


    ''' <summary>
    ''' Empties and disposes the claims view before passing the form to Main.RF.Close.
    ''' </summary>
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.HandleDestroyed
        If Not dvClaims Is Nothing Then
            dvClaims.Table.Clear()
            dvClaims.Dispose()
            dvClaims = Nothing
        End If
        Main.RF.Close(Me)
    End Sub

End Class
