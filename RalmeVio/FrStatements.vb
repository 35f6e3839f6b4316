' Shows the claims picked for patient statements in a check-box grid and lets the user filter them
' by rendering provider, add more claims, hide some, print, or export electronic statements. The
' caller passes in the DataView and column layout; the form edits that same view and its table, so
' added rows and selections are visible to the caller afterwards. The form returns its outcome
' through DialogResult: OK to print, Retry to switch between open and closed claims, Ignore after
' hiding, Cancel to close. The constructor must store dvData and style before _New runs, because
' FormNew filters and binds them.
Imports System.Data
Imports MySql.Data
Imports MySql.Data.CodeContracts
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient

Partial Public Class FrStatements
    Inherits bsFormRf

    ''' <summary>
    ''' Chooses which toggle button SetControls shows, BtClaimsOpened when true and BtClaimsClosed
    ''' when false.
    ''' </summary>
    Public IsShowClaimsClosed As Boolean

    Private IsGridFilled As Boolean = False

    Dim dvData As DataView
    Dim style As bsDataGrid.bsBrowseInfo
    Private startrowindex As Integer = -1
    Private IsLastCheckAsSelectAll As Boolean = False

    ''' <summary>Column positions in the browse Statements.Run builds: PAN follows the check box.</summary>
    Private Enum BrowsePos
        BrowsePosPAN = 1
    End Enum

    ''' <summary>
    ''' Fields are assigned before _New because FormNew reads dvData and style at once, through
    ''' CmProvider_ValueChanged and GridInit.
    ''' </summary>
    Public Sub New(ByVal caption As String, _
                   ByRef dt As DataView, _
                   ByRef st As bsDataGrid.bsBrowseInfo, _
                   ByRef rowindex As Integer, ByVal lIsShowClaimsClosed As Boolean)

        dvData = dt
        style = st
        startrowindex = rowindex
        Me.Text = caption
        IsShowClaimsClosed = lIsShowClaimsClosed

        _New()
    End Sub

    Private Sub _New()

        ' Required for Windows Form Designer support
        InitializeComponent()

        FormNew()
    End Sub

#Region "Init"

    ''' <summary>
    ''' Runs with the wait cursor, which FormShown restores once the form is on screen.
    ''' </summary>
    Private Sub FormNew()

        Me.Cursor = Cursors.WaitCursor

        CmProvider.ReloadData()
        CmProvider.Value = C_ID_ALLPROVIDERS
        ' Calling the handler directly applies the provider filter whether or not assigning Value
        ' raised ValueChanged.
        CmProvider_ValueChanged()

        ' The output folder controls belong to electronic export and are shown only when
        ' LC_Statements is set.
        TxOutputFolder.Visible = LC_Statements
        btBrowse.Visible = LC_Statements
        BsLabel2.Visible = LC_Statements

        ' The grid is set up only when the caller supplied a view; LoadData returns False for
        ' Nothing.
        If LoadData() Then GridInit()

        Call SetControls()

        WaitDelete()

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default

        ' Puts the current cell on the PAN column, so the grid does not open with focus on the
        ' check-box column.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, BrowsePos.BrowsePosPAN)
        Grid1.Focus()

    End Sub

#End Region
    
#Region "Controls"

    ''' <summary>
    ''' Print is enabled when the table holds any rows, counted on the table and not the filtered
    ''' view, so a provider filter that hides every row still leaves it enabled.
    ''' </summary>
    Private Sub SetControls()

        If dvData.Table.Rows.Count = 0 Then
            BtPrint.Enabled = False
        Else
            BtPrint.Enabled = True
        End If

        If Me.IsShowClaimsClosed Then
            BtClaimsClosed.Visible = False
            BtClaimsOpened.Visible = True
        Else
            BtClaimsClosed.Visible = True
            BtClaimsOpened.Visible = False
        End If

        ' Each surcharge check box is enabled only when its option is on and its value is
        ' non-zero; an interest option that is on but has a rate of 0 still disables it.
        If US.LsStatIsMonthlyInterest = False _
                Or US.LsStatInterestRateValue = 0 Then
            ChInterestRate.Enabled = False
        Else
            ChInterestRate.Enabled = True
        End If

        If US.LsStatIsFilingFee = False _
                Or US.LsStatFillingFeeValue = 0 Then
            ChFilingFee.Enabled = False
        Else
            ChFilingFee.Enabled = True
        End If
    End Sub

    Private Sub BtSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSetup.Click

        Dim f As New FrStatementsSetup()

        If f.ShowDialog() = DialogResult.OK Then
            Call SetControls()

            ' After setup is accepted with some rows already selected, the form closes with OK,
            ' which the caller treats the same as Print.
            If DM.IsSomeSelected(dvData) Then

                Me.DialogResult = DialogResult.OK

                f.Dispose()

                Me.Close()

            End If

        End If

        f.Dispose()

    End Sub

    Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click

        WaitShow()

        Dim dvAdd As DataView
        ' Fetches candidate claims to add, then drops any whose CLAIMSID is already in dvData.
        dvAdd = Statements.GetPatient4Statements(Statements.StatementDataType.ToAdd, False)

        dvAdd.Table.Columns.Add("_TODELETE")

        Dim dr As DataRow
        For Each dr In dvAdd.Table.Rows

            Dim iId As Integer = CInt(dr("CLAIMSID"))

            Dim IsExists As Boolean = False
            Dim dr1 As DataRow
            ' Scans dvData.Table.Rows rather than the view, so claims hidden by the provider
            ' filter also count as present.
            For Each dr1 In dvData.Table.Rows
                If CInt(dr1("CLAIMSID")) = iId Then
                    IsExists = True
                    Exit For
                End If
            Next

            dr("_TODELETE") = IsExists
        Next

        Dim iIsDeleted As Boolean
        ' Removing a row invalidates the For Each enumerator, so each pass removes one marked row
        ' and starts over. The loop ends when a pass removes nothing; with three marked rows it
        ' runs four passes.
        Do

            iIsDeleted = False
            For Each dr In dvAdd.Table.Rows
                If CBool(dr("_TODELETE")) Then
                    dvAdd.Table.Rows.Remove(dr)
                    iIsDeleted = True
                    Exit For
                End If

            Next
        Loop Until iIsDeleted = False

        ' This local layout shadows the style field and is used only by the add dialog; the PAN
        ' column is wider when SI.IsPAN2 is set.
        Dim style As New bsDataGrid.bsBrowseInfo

        Call style.AddBoolColumn("_SELECT", "", 20, 20, False)
        If SI.IsPAN2 Then
            Call style.AddTextColumn("PAN", "PAN", 65)
        Else
            Call style.AddTextColumn("PAN", "PAN", 60)
        End If
        Call style.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
        Call style.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
        Call style.AddDateColumn("DOB", "Birthday", 65)
        Call style.AddTextColumn("_RENDPROV", "Rendering Provider", 110)
        Call style.AddDateColumn("DOS", "DoS", 65)
        Call style.AddTextColumn("_BALANCE", "Balance", 60)
        Call style.AddTextColumn("_PRIMARY", "Primary", 80)
        Call style.AddTextColumn("_SECONDARY", "Secondary", 80)
        Call style.AddTextColumn("_TERTIARY", "Tertiary", 80)
        Call style.AddTextColumn("_INDEPENDENT", "Independent", 80)

        dvAdd.AllowNew = False
        dvAdd.Sort = "[LASTNAME]"

        Dim f As New FrStatementsAdd("Add Statements", dvAdd, style)

        f.ShowDialog()

        If f.DialogResult = DialogResult.OK Then

            Dim drNew As DataRow

            ' Into an empty list the rows are added unbound and the grid bound again, so that it moves its
            ' current cell off the check column (bsDataGrid.OnDataSourceChanged).
            If dvData.Count = 0 Then Grid1.DataSource = Nothing
            ' Copies each row ticked in the add dialog into dvData.Table, already selected and
            ' with STATSHOW set. DM.SetClaimsStatShow stores that flag in the database too, so the
            ' claim stays listed the next time the list is loaded.
            For Each dr In dvAdd.Table.Rows

                If CBool(dr("_SELECT")) Then
                    drNew = dvData.Table.NewRow()
                    drNew("ID") = dr("ID")
                    drNew("CLAIMSID") = dr("CLAIMSID")
                    drNew("PAN") = dr("PAN")
                    drNew("LASTNAME") = dr("LASTNAME")
                    drNew("FIRSTNAME") = dr("FIRSTNAME")
                    drNew("DOB") = dr("DOB")
                    drNew("PHYSLN") = dr("PHYSLN")
                    drNew("PHYSFN") = dr("PHYSFN")
                    drNew("DOS") = dr("DOS")
                    drNew("SERVFROM") = dr("SERVFROM")
                    drNew("DATEPROC") = dr("DATEPROC")
                    drNew("_SELECT") = True
                    drNew("_RENDPROV") = dr("_RENDPROV")
                    drNew("_BALANCE") = dr("_BALANCE")
                    drNew("_PRIMARY") = dr("_PRIMARY")
                    drNew("_SECONDARY") = dr("_SECONDARY")
                    drNew("_TERTIARY") = dr("_TERTIARY")
                    drNew("_INDEPENDENT") = dr("_INDEPENDENT")
                    drNew("STATSHOW") = True

                    DM.SetClaimsStatShow(CInt(dr("CLAIMSID")), True)

                    dvData.Table.Rows.Add(drNew)
                End If
            Next
            ' Rebinds the grid only if it was unbound above for an empty list, then refreshes the
            ' Print button.
            If Grid1.DataSource Is Nothing Then Grid1.DataSource = dvData
            Call SetControls()
        End If

        f.Dispose()
        f = Nothing

        Grid1.Focus()

    End Sub

    Private Sub BtPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        ' In the sample practice, printing is refused before any selection is checked.
        If Not SamplePracticeGuard.CanPrintForSubmission Then
            MessageBox.Show(SamplePracticeGuard.GetBlockedActionMessage("Statement printing"), "Unavailable in Sample Practice", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' OK is returned only when at least one row is selected; the caller does the printing.
        If DM.IsSomeSelected(dvData) Then

            Me.DialogResult = DialogResult.OK

            Me.Close()
        Else
            MessageBox.Show("Please select statements to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub BtCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click

        Grid1.CheckAll()

    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click

        Me.DialogResult = DialogResult.Cancel

        Me.Close()

    End Sub

    ''' <summary>
    ''' Both toggle buttons return Retry. Only the one matching IsShowClaimsClosed is visible, so
    ''' Retry alone signals that the view should switch.
    ''' </summary>
    Private Sub BtClaimsOpened_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClaimsOpened.Click

        Me.DialogResult = DialogResult.Retry

        Me.Close()

    End Sub

    Private Sub BtClaimsClosed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClaimsClosed.Click

        Me.DialogResult = DialogResult.Retry

        Me.Close()

    End Sub

    Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click

        If DM.IsSomeSelected(dvData) Then
            ' Narrows the view to the selected rows and walks it by index. Each claim gets
            ' STATSHOW = 0 in the database while its row stays in the table. Clearing the filter
            ' afterwards also removes any provider filter, before the form closes with Ignore.
            dvData.RowFilter = "_SELECT = TRUE"
            For I As Integer = 0 To dvData.Count - 1
                If CBool(dvData.Item(I)("_SELECT")) Then
                    HideOneStatement(CInt(dvData.Item(I)("CLAIMSID")))
                End If
            Next
            dvData.RowFilter = Nothing

            Me.DialogResult = DialogResult.Ignore

            Me.Close()
        Else
            MessageBox.Show("Please select statements to delete.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtElectronicStatements_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtElectronicStatements.Click
        If Not SamplePracticeGuard.AssertOutboundAllowed("Electronic statements") Then Return


        If LC_Electronic_Statements = False Then
            MessageBox.Show("Electronic Statements is not active with your current license, please call us at (555) 010-0100 to get your license upgraded. Thanks!", "E-Statements", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If DM.IsSomeSelected(dvData) Then

            Dim sIds As String = ""
            ' The boolean column works as a filter expression by itself. The selected claim ids
            ' are joined with commas, for example rows 12, 15 and 20 give "12,15,20", for the IN
            ' lists in GetEStatements.
            dvData.RowFilter = "_SELECT"
            For I As Integer = 0 To dvData.Count - 1
                If I = 0 Then
                    sIds = dvData.Item(I)("CLAIMSID").ToString()
                Else
                    sIds &= ","
                    sIds &= dvData.Item(I)("CLAIMSID").ToString()
                End If
            Next

            dvData.RowFilter = ""

            ' With no folder typed, the folder browser opens. If it is cancelled the text stays
            ' empty, the existence check fails and the export stops.
            If TxOutputFolder.Text.Trim().Length = 0 Then Call btBrowse_Click(Nothing, Nothing)

            If System.IO.Directory.Exists(TxOutputFolder.Text) = False Then
                MsgBox("IO Error, destination folder does not exist")
                Exit Sub
            End If

            Call GetEStatements(sIds, TxOutputFolder.Text.Trim())

            MsgBox("E-Statements generation completed")
        Else
            MessageBox.Show("No records selected.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' A positive provider id filters on the IDRENDPROV column, and any other value shows all rows.
    ''' </summary>
    Private Sub CmProvider_ValueChanged() Handles CmProvider.ValueChanged

        If CmProvider.Value > 0 Then
            dvData.RowFilter = "IDRENDPROV = " & CmProvider.Value.ToString
        Else
            dvData.RowFilter = ""
        End If

    End Sub

#End Region

#Region "Grid"

    ''' <summary>
    ''' Checks ChRecordTransaction by default each time the form opens, so exports record bills sent
    ''' unless the user unticks it.
    ''' </summary>
    Private Function LoadData() As Boolean

        ChRecordTransaction.Checked = True

        If dvData Is Nothing Then Return False

        Return True
    End Function

    Private Sub GridInit()

        ' The table style's MappingName has to equal the table name, or the DataGrid ignores the
        ' style and its columns.
        Grid1.TableStyles(0).MappingName = dvData.Table.TableName

        Call Grid1.InitializeColumns(style)

        Grid1.TableStyles(0).GridColumnStyles(10).Alignment = HorizontalAlignment.Right

        Grid1.ReadOnly = True

        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        ' With AllowNew off, the grid shows no blank new row, and rows leave it only through the
        ' form's own code.
        dvData.AllowNew = False
        dvData.AllowDelete = False

        Grid1.DataSource = dvData

        Grid1.SelectRow(0)

        IsGridFilled = True
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Only hides the claim from statements by clearing STATSHOW; the claim itself stays in the
    ''' database. It returns True in every case.
    ''' </summary>
    Private Function HideOneStatement(ByVal IdClaim As Integer) As Boolean
        DM.Execute("UPDATE CLAIMS SET STATSHOW = 0 WHERE ID = " & IdClaim.ToString())
        Return True
    End Function

    Private Sub GetEStatements(ByVal sIdClaims As String, ByVal outputPath As String)
        'Exports statements for the claim ids to electronic statements
        If SamplePracticeGuard.AssertOutboundAllowed("Electronic statements") = False Then Return

        Dim est As New eStatements
        ' Names the export file after the current date and time to the minute, so each export
        ' writes a new text file in the chosen folder.
        Dim sw As eStatements.ExportDataWriter = New eStatements.ExportDataWriter(outputPath + "\MELVENIA_eStatement_" + Now.ToString("yyyyMMdd_hhmm") + ".txt")

        ' Loads each claim with its facility, rendering provider phone, patient name and address,
        ' guarantor fields and state name. LEFT JOINs keep a claim whose related records are
        ' absent.
        Dim dvClaims As DataView = DM.GetData("SELECT C.*, F.FACILITY AS FNAME, F.ADDRESS AS FADDRESS, F.CITY AS FCITY, F.IDSTATE AS FIDSTATE, " & _
                                        "F.ZIP AS FZIP, F.ZIPEXT AS FZIPEXT, F.PHONE AS FPHONE, PHYS.PHONE AS PPHONE, " & _
                                        "P1.PAN AS PAN, P1.FIRSTNAME AS PFIRSTNAME, P1.LASTNAME AS PLASTNAME, " & _
                                        "P2.CITY AS PCITY, P2.IDSTATE AS PIDSTATE,S.NAME as PSTATE, P2.ADDRESS1 AS PADDRESS, " & _
                                        "P2.ADDRESS2 AS PADDRESS2, P2.ZIPCODE AS PZIPCODE, P2.ZIPEXT AS PZIPEXT, " & _
                                        "P2.GRFIRSTNAM AS PGRFIRSTNAME, P2.GRLASTNAME AS PGRLASTNAME, " & _
                                        "P2.GRADDRESS1 AS PGRADDRESS1, P2.GRADDRESS2 AS PGRADDRESS2, " & _
                                        "P2.GRCITY AS PGRCITY, P2.GRZIPCODE AS PGRZIPCODE, P2.GRZIPEXT AS PGRZIPEXT, P2.GRIDSTATE as GRIDSTATE FROM CLAIMS C " & _
                                        "LEFT JOIN FACILITY F ON F.ID = C.IDFACILITY " & _
                                        "LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV " & _
                                        "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " & _
                                        "LEFT JOIN PATIENT2 P2 ON P2.ID = C.IDPATIENT " & _
                                        "LEFT JOIN STATES S on S.ID = P2.IDSTATE " & _
                                        "WHERE C.ID in (" & sIdClaims & ")")

        ' Loads payment and adjustment lines for the claims' transactions, only those whose
        ' PNBTYPE is 1 or 3 because of the inner join. They are grouped per transaction and type
        ' and ordered by type, subtype and date for the exporter.
        Dim dvTrans As DataView = DM.GetData("SELECT PDET.IDTRANSACT, T.IDCLAIMS, P.ID,P.CODE,P.NAME, T.SERVFROM, " & _
                                             "T.UNITSCHARG AS CHARGE, PA.PNBTYPE, PA.PNBTYPE2, PDET.AMOUNT , " & _
                                             "PA.PNBDATE, PA.IDINSURDET, ifnull(i.CODE,'') as INSURCODE,  " & _
                                             "PA.ISPRNNOTE, PA.NOTE " & _
                                             "FROM PAYNADJDETAILS PDET " & _
                                             "LEFT JOIN TRANSACT T ON T.ID = PDET.IDTRANSACT " & _
                                             "LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE " & _
                                             "INNER JOIN PAYNADJ PA ON PA.ID = PDET.IDPAYNADJ and (pa.PNBTYPE = 1 or pa.pnbtype = 3) " & _
                                             "left join insurdetails idet on idet.id = pa.IDINSURDET " & _
                                             "left join insur i on i.id = idet.idinsur " & _
                                             "WHERE T.IDCLAIMS IN ( " + sIdClaims + " ) " & _
                                             "GROUP BY T.ID,pa.PNBTYPE " & _
                                             "ORDER BY PNBTYPE,PNBTYPE2,PNBDATE")

        est.Export(dvClaims, dvTrans, sw)

        ' The writer is closed after Export so the file is complete before any claims are marked.
        sw.Close()

        ' Only claims that the query returned are recorded, each with a bill-sent entry of type
        ' CN_PATIENT_3 and its processed flag set.
        If ChRecordTransaction.Checked Then
            For I As Integer = 0 To dvClaims.Count - 1
                DM.AddBillSent(CInt(dvClaims.Item(I)("ID")), Now(), CN_PATIENT_3)
                DM.UpdateClaimProcessedFlag(CInt(dvClaims.Item(I)("ID")), True)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unbinds the caller's DataView from the grid when the window handle goes away, so the view is
    ''' no longer attached to the closed form.
    ''' </summary>
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed

        Grid1.DataSource = Nothing

    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        Dim fbdBrowse As New FolderBrowserDialog

        If fbdBrowse.ShowDialog() = DialogResult.OK Then
            TxOutputFolder.Text = fbdBrowse.SelectedPath
        End If
    End Sub

#End Region

End Class
