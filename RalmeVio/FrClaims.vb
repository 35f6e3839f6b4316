' Lists billing claims in a grid and opens the forms that add, edit, delete, repeat and export
' them. Two constructors choose the mode: without a patient, a search box drives the query; with a
' patient, only that patient's open claims are listed and the search box is hidden. SetFilter
' turns the search boxes into the ClaimsFilter SQL fragment. LoadData appends that fragment to the
' query, adds computed display columns through UpdateFields, and binds the resulting view.
' EditItem and other grid handlers read cells by the column positions that GridInit sets up, so
' GridInit's column order must stay in step with them.
Imports System.ComponentModel
Imports System.Windows.Forms
Public Class FrClaims
    Inherits bsFormRf
    ''' <summary>
    ''' View bound to Grid1 and replaced on every LoadData. Its sorted row order is the grid's row
    ''' order, so grid row indices are used directly as indexes into it (tooltips, reselection,
    ''' export).
    ''' </summary>
    Private dvClaims As DataView
    ''' <summary>
    ''' Set by the second constructor and used by the per-patient query. EditItem overwrites it with
    ''' the patient read back for the opened claim.
    ''' </summary>
    Private IdPatient As Integer
    Private PatientFullName As String
    ''' <summary>
    ''' True for the parameterless constructor (all-patients search mode). The second constructor
    ''' sets it from its argument; when False, the search box is hidden and every query is limited
    ''' to IdPatient.
    ''' </summary>
    Private CanSelectPatient As Boolean = True
    ''' <summary>
    ''' Set once GridInit has added the columns and bound the view.
    ''' </summary>
    Private IsGridFilled As Boolean
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True
    Private nReservedSpaceOnTop As Integer = 0
    ''' <summary>
    ''' SQL fragment of " AND ..." clauses built by SetFilter and appended to the WHERE clause in
    ''' LoadData. It stays empty until Find is pressed.
    ''' </summary>
    Private ClaimsFilter As String = ""
    Private PnHeader As Panel
    Private LbHeaderTitle As Label
    Private ClaimStatusToolTip As ToolTip
    ''' <summary>
    ''' Grid row whose tooltip text was last set, or -1 for none. Grid1_MouseMove uses it to skip
    ''' SetToolTip while the pointer stays inside one row.
    ''' </summary>
    Private LastClaimStatusToolTipRow As Integer = -1

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Only the parameterless (all-patients) constructor sets this flag.
        IsRunOneInstance = True 'Each time should be called

        FormNew()
    End Sub

    ''' <summary>
    ''' Per-patient constructor. The fields are assigned before InitializeComponent and FormNew,
    ''' because FormNew reads CanSelectPatient, IdPatient (through LoadData) and PatientFullName for
    ''' the title.
    ''' </summary>
    Sub New(ByVal nIdPatient As Integer, ByVal sPatientFullName As String, ByVal lCanSelectPatient As Boolean)
        IdPatient = nIdPatient
        CanSelectPatient = lCanSelectPatient
        PatientFullName = sPatientFullName
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()
    End Sub

    ''' <summary>
    ''' Shared setup for both constructors. The wait cursor set here stays on until FormShown resets
    ''' it.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        ' Keeps the designer width but fixes the client height at 640. ApplyClaimsSearchLayout
        ' derives the button row from this height: 640 - 42 = 598.
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, 640)
        Me.Left = Me.Left + Main.GetRandPos()
        Me.Top = Me.Top + Main.GetRandPos()
        IsUseDataClaims = True

        ' Without patient selection, the search box is hidden and the results box is moved into
        ' its place. ApplyClaimsSearchLayout later recomputes the results box bounds from
        ' GroupBox2.Visible.
        If Not CanSelectPatient Then
            GroupBox2.Visible = False
            GroupBox1.Top = GroupBox2.Top
            GroupBox1.Height = BtClose.Top - 20
        End If

        ' The combo lists are reloaded before CmProvider.Value is set to the all-providers id.
        CmProvider.ReloadData()
        CmInsPrimary.ReloadData()
        CmInsSecondary.ReloadData()
        CmInsTertiary.ReloadData()
        CmInsDependent.ReloadData()
        CmProvider.Value = Main.C_ID_ALLPROVIDERS

        ' In all-patients mode, the grid only receives its columns here; dvClaims is still
        ' Nothing, so no rows appear until Find runs LoadData. In per-patient mode,
        ' LoadData(False) queries first without binding, and GridInit runs (and binds) only if the
        ' query produced a view.
        If CanSelectPatient Then
            GridInit()
        ElseIf LoadData(False) Then
            GridInit()
        End If

        If CanSelectPatient Then
            Me.Text = "Claims Data"
        Else
            Me.Text = "Claims Data for " & PatientFullName
        End If

        ' BuildModernHeader must run before ApplyClaimsSearchLayout, because the layout code does
        ' nothing while PnHeader is Nothing.
        SetControls()
        RePos()
        BuildModernHeader()
        ApplyClaimsSearchLayout()
        Main.WaitDelete()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Creates the tooltip lazily, the first time the pointer lands on a grid cell.
    ''' </summary>
    Private Sub EnsureClaimStatusToolTip()
        If ClaimStatusToolTip Is Nothing Then ClaimStatusToolTip = New ToolTip()
    End Sub

    ''' <summary>
    ''' Runs after the form is first displayed: it clears the wait cursor left by FormNew, repeats
    ''' the layout now that the form is rendered, and puts focus in the PAN box.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default

        'Change location of controls when the form is rendered
        ApplyClaimsSearchLayout()

        TxPAN.Focus()
    End Sub

    ''' <summary>
    ''' Creates the blue title strip once; the Nothing check stops repeated calls from adding a
    ''' second panel. BringToFront keeps it above designer controls that overlap the top 56 pixels.
    ''' </summary>
    Private Sub BuildModernHeader()
        If PnHeader Is Nothing Then
            PnHeader = New Panel
            PnHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(176, Byte), Integer))
            PnHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
            LbHeaderTitle = New Label
            LbHeaderTitle.AutoSize = True
            LbHeaderTitle.BackColor = Color.Transparent
            LbHeaderTitle.ForeColor = Color.White
            LbHeaderTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
            LbHeaderTitle.Text = "Claims Data"
            PnHeader.Controls.Add(LbHeaderTitle)
            Me.Controls.Add(PnHeader)
            PnHeader.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Places every control in pixels from ClientSize. With width W, the search box is W - 24 wide,
    ''' and its three columns start at x 14, 254 (14 + 220 + 20) and 496 (254 + 222 + 20). Find sits
    ''' at x W - 132. At height 640, the search box spans y 64 to 298 and the button row sits at y
    ''' 598.
    ''' </summary>
    Private Sub ApplyClaimsSearchLayout()
        Dim nMargin As Integer = 12
        Dim nHeaderH As Integer = 56
        Dim nBottomBtnY As Integer = ClientSize.Height - 42
        Dim nSearchTop As Integer = nHeaderH + 8
        Dim nSearchHeight As Integer = 234
        Dim nSearchWidth As Integer = ClientSize.Width - nMargin * 2
        Dim nLabelY As Integer = 20
        Dim nInputY As Integer = 38
        Dim nRow2LabelY As Integer = 72
        Dim nRow2InputY As Integer = 90
        Dim nPanColW As Integer = 220
        Dim nPInsurColW As Integer = 222
        Dim nDatesColW As Integer = 122
        Dim nGap As Integer = 20
        Dim nCol1X As Integer = 14
        Dim nCol2X As Integer = nCol1X + nPanColW + nGap
        Dim nCol3X As Integer = nCol2X + nPInsurColW + nGap
        Dim nFindX As Integer = nSearchWidth - 108
        Dim nResultsTop As Integer

        ' The whole layout applies only once the header panel exists.
        If PnHeader IsNot Nothing Then
            PnHeader.SetBounds(0, 0, ClientSize.Width, nHeaderH)
            LbHeaderTitle.Location = New Point(16, 16)

            BackColor = Color.FromArgb(238, 245, 253)

            'Move the search section below the header
            GroupBox2.SetBounds(nMargin, nSearchTop, nSearchWidth, nSearchHeight)
            GroupBox2.BackColor = Color.White
            GroupBox2.FlatStyle = FlatStyle.Flat
            GroupBox2.Text = "Claims Search"
            GroupBox2.ForeColor = Color.FromArgb(104, 131, 178)

            ' Overrides the designer caption of the label beside CmInsDependent, whose filter uses
            ' the IINS join in LoadData.
            Label8.Text = "Independent:"

            'Move action buttons into the bottom row
            BtEdit.Top = nBottomBtnY
            BtAdd.Top = nBottomBtnY
            BtDelete.Top = nBottomBtnY
            BtRepeatProc.Top = nBottomBtnY
            BtRepeatMonth.Top = nBottomBtnY
            BtExcel.Top = nBottomBtnY
            BtClose.Top = nBottomBtnY

            ' The buttons are chained left to right with 8-pixel gaps: Edit 14–86, Add 94–178,
            ' Delete 186–262, Repeat Proc 270–376, Repeat Month 384–496, Excel 504–628. Close is
            ' anchored to the right edge at W - 104.
            BtEdit.SetBounds(14, nBottomBtnY, 72, 25)
            BtAdd.SetBounds(BtEdit.Right + 8, nBottomBtnY, 84, 25)
            BtDelete.SetBounds(BtAdd.Right + 8, nBottomBtnY, 76, 25)
            BtRepeatProc.SetBounds(BtDelete.Right + 8, nBottomBtnY, 106, 25)
            BtRepeatMonth.SetBounds(BtRepeatProc.Right + 8, nBottomBtnY, 112, 25)
            BtExcel.SetBounds(BtRepeatMonth.Right + 8, nBottomBtnY, 124, 25)
            BtClose.SetBounds(ClientSize.Width - 104, nBottomBtnY, 90, 25)

            'Grid resizes to fill between the search section and the bottom button row
            nResultsTop = CInt(IIf(GroupBox2.Visible, GroupBox2.Bottom + 8, nHeaderH + 8))
            GroupBox1.SetBounds(nMargin, nResultsTop, nSearchWidth, BtEdit.Top - nResultsTop - 14)

            'Lay controls inside search group box in 3 columns
            Label10.Location = New Point(nCol1X, nLabelY)
            TxPAN.SetBounds(nCol1X, nInputY, nPanColW, 24)

            Label5.Location = New Point(nCol2X, nLabelY)
            CmInsPrimary.SetBounds(nCol2X, nInputY, nPInsurColW, 24)

            Label9.Location = New Point(nCol3X, nLabelY)
            TxClaimsFrom.SetBounds(nCol3X, nInputY, nDatesColW, 24)
            ' The "to" caption and the second date box are chained after the first date box, not
            ' placed on a column.
            Label4.Location = New Point(TxClaimsFrom.Right + 8, nInputY + 4)
            TxClaimsTo.SetBounds(Label4.Right + 8, nInputY, nDatesColW, 24)

            Label1.Location = New Point(nCol1X, nRow2LabelY)
            TxLastName.SetBounds(nCol1X, nRow2InputY, nPanColW, 24)

            Label6.Location = New Point(nCol2X, nRow2LabelY)
            CmInsSecondary.SetBounds(nCol2X, nRow2InputY, nPInsurColW, 24)
            ChIsClosedClaims.Location = New Point(nCol3X, nRow2InputY + 3)
            ' Find is placed at the right of the second row, one pixel higher and four taller than
            ' the inputs.
            BtFind.SetBounds(nFindX, nRow2InputY - 1, 94, 28)

            Label2.Location = New Point(nCol1X, nRow2LabelY + 52)
            TxFirstName.SetBounds(nCol1X, nRow2InputY + 52, nPanColW, 24)

            Label7.Location = New Point(nCol2X, nRow2LabelY + 52)
            CmInsTertiary.SetBounds(nCol2X, nRow2InputY + 52, nPInsurColW, 24)

            Label3.Location = New Point(nCol1X, nRow2LabelY + 104)
            CmProvider.SetBounds(nCol1X, nRow2InputY + 104, nPanColW, 24)

            Label8.Location = New Point(nCol2X, nRow2LabelY + 104)
            CmInsDependent.SetBounds(nCol2X, nRow2InputY + 104, nPInsurColW, 24)
        End If
    End Sub

    ''' <summary>
    ''' Applies the "ENCLAIM" right. Without edit rights, Edit is relabelled View (it still calls
    ''' EditItem) and Add is disabled; Delete follows the separate delete right.
    ''' </summary>
    Private Sub SetControls()
        If Not Main.SC.GetRight("ENCLAIM").CanEdit Then
            BtEdit.Text = "&View"
        End If
        BtAdd.Enabled = Main.SC.GetRight("ENCLAIM").CanEdit
        BtDelete.Enabled = Main.SC.GetRight("ENCLAIM").CanDelete
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        ' In demo mode, a claims table with 20 or more rows blocks adding.
        If IsDemoMode AndAlso DM.Claims.GetRowsCount > 19 Then
            MsgBox("You cannot add more claims using this demo data. Please switch to your data or call us to get your software unlocked.")
            Exit Sub
        End If

        ' Uses AddItem's defaults: CANCEL means the claim type is asked for, and no workers-comp
        ' insurance is used.
        AddItem()
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        ' CurrentRowIndex is -1 when the grid has no current row.
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        EditItem()
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        DeleteItem()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        EditItem()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Grid1.KeyPress
        ' Enter (character 13) opens the current claim. EditItem itself returns when the grid has
        ' no rows.
        If e.KeyChar = Chr(13) Then EditItem()
    End Sub

    ''' <summary>
    ''' Reads the claim id from column 0 and the UB04 flag from hidden column 11; both positions
    ''' come from GridInit. UB04 claims open FrClaimUB04Edit and the others open FrClaimEdit. The
    ''' patient id is re-read from CLAIMS for the chosen claim rather than taken from the grid.
    ''' </summary>
    Public Sub EditItem()
        Dim nIdClaim As Integer
        Dim lIsUB04 As Boolean
        Dim lIsICD10 As Boolean
        Me.Cursor = Cursors.WaitCursor

        If Grid1.RowCount = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' The two modes build the UB04 form differently. All-patients mode passes the claim id and
        ' False; per-patient mode also passes the patient and the claim's ISICD10 value.
        If CanSelectPatient Then
            nIdClaim = Grid1(Grid1.CurrentRowIndex, 0)
            lIsUB04 = GetGridBool(Grid1.CurrentRowIndex, 11)

            If nIdClaim > 0 Then
                IdPatient = DM.GetDataFieldInt("SELECT IDPATIENT FROM CLAIMS WHERE ID = " + nIdClaim.ToString)

                If lIsUB04 Then
                    Dim F As New FrClaimUB04Edit(nIdClaim, False)
                    RF.Run(F)
                    F = Nothing
                Else
                    'Run Claim edit
                    Dim F As New FrClaimEdit(nIdClaim, IdPatient, False, 0)
                    RF.Run(F)
                    F = Nothing
                End If
            End If
        Else
            ' Per-patient mode needs a valid patient before anything opens.
            If IdPatient < 1 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            nIdClaim = Grid1(Grid1.CurrentRowIndex, 0)
            lIsUB04 = GetGridBool(Grid1.CurrentRowIndex, 11)
            If nIdClaim > 0 Then
                IdPatient = DM.GetDataFieldInt("SELECT IDPATIENT FROM CLAIMS WHERE ID = " + nIdClaim.ToString)
                lIsICD10 = False
                lIsICD10 = DM.GetDataFieldBool("SELECT ISICD10 FROM CLAIMS WHERE ID = " + nIdClaim.ToString)

                If lIsUB04 Then
                    Dim F As New FrClaimUB04Edit(nIdClaim, IdPatient, lIsICD10)
                    RF.Run(F)
                    F = Nothing
                Else
                    'Run Claim edit
                    Dim F As New FrClaimEdit(nIdClaim, IdPatient, False, 0)
                    RF.Run(F)
                    F = Nothing
                End If
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Turns a grid cell into a Boolean. Nothing and DBNull give False; otherwise any nonzero
    ''' integer gives True, so 1 gives True and 0 gives False.
    ''' </summary>
    Private Function GetGridBool(rowIndex As Integer, columnIndex As Integer) As Boolean
        Dim value = Grid1(rowIndex, columnIndex)

        If value Is Nothing OrElse value Is DBNull.Value Then
            Return False
        End If

        Return Convert.ToInt32(value) <> 0
    End Function

    ''' <summary>
    ''' Opens a new-claim form. When IsDemoClaimsReached is true, nothing opens. In all-patients
    ''' mode, a patient picker supplies the patient, claim type and workers-comp choice. In
    ''' per-patient mode, directClaimType is used, or the user is asked when it is CANCEL. Only
    ''' CMS1500_ICD10 and UB04_ICD10 open a form; any other type opens nothing.
    ''' </summary>
    Private Sub AddItem(Optional directClaimType As Main.SelectedClaimType = Main.SelectedClaimType.CANCEL, Optional isWorkersComp As Boolean = False)
        Dim claimType As Main.SelectedClaimType

        Me.Cursor = Cursors.WaitCursor

        If Not DM.IsDemoClaimsReached Then
            If CanSelectPatient Then
                Dim FrSP As New FrSelectPatient(True, Main.LC_UB04, False)
                ' A cancelled picker, or one that returns no patient (id below 1), ends here after
                ' disposing the dialog.
                If FrSP.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse FrSP.IdPatient < 1 Then
                    FrSP.Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Select Case FrSP.SelectedClaimType
                    Case Main.SelectedClaimType.CMS1500_ICD10
                        ' For workers-comp claims, passes the patient's active workers-comp
                        ' insurance detail id; otherwise it passes 0.
                        Dim F As New FrClaimEdit(0, FrSP.IdPatient, True, If(FrSP.IsWorkersComp, GetActiveWorkersCompInsurDetailsId(FrSP.IdPatient), 0))
                        RF.Run(F)
                        F = Nothing

                    Case Main.SelectedClaimType.UB04_ICD10
                        Dim F As New FrClaimUB04Edit(0, FrSP.IdPatient, True)
                        F.TxPAN.SetInActiveFilter(False)
                        RF.Run(F)
                        F = Nothing
                End Select

                FrSP.Dispose()
            Else
                If IdPatient < 1 Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' The caller's type is used as given unless it is CANCEL, in which case
                ' Main.SelectClaimType asks.
                claimType = GetClaimTypeForAdd(directClaimType)

                Select Case claimType
                    Case Main.SelectedClaimType.CMS1500_ICD10
                        Dim F As New FrClaimEdit(0, IdPatient, True, If(isWorkersComp, GetActiveWorkersCompInsurDetailsId(IdPatient), 0))
                        RF.Run(F)
                        F = Nothing

                    Case Main.SelectedClaimType.UB04_ICD10
                        Dim F As New FrClaimUB04Edit(0, IdPatient, True)
                        F.TxPAN.SetInActiveFilter(False)
                        RF.Run(F)
                        F = Nothing
                End Select

            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' CANCEL works as "not chosen yet", so the prompt appears only when the caller passes no
    ''' explicit type.
    ''' </summary>
    Private Function GetClaimTypeForAdd(directClaimType As Main.SelectedClaimType) As Main.SelectedClaimType
        If directClaimType <> Main.SelectedClaimType.CANCEL Then
            Return directClaimType
        End If

        Return Main.SelectClaimType()
    End Function

    ''' <summary>
    ''' Returns 0 without querying when the patient id is below 1. Otherwise it looks for the
    ''' patient's active insurance details whose insurer type equals the workers-comp type id.
    ''' IFNULL maps a missing type to 0, and ORDER BY ID LIMIT 1 picks the lowest matching detail
    ''' id.
    ''' </summary>
    Private Function GetActiveWorkersCompInsurDetailsId(patientId As Integer) As Integer
        If patientId < 1 Then Return 0

        Dim sql = "SELECT IDET.ID FROM INSURDETAILS IDET INNER JOIN INSUR I ON I.ID = IDET.IDINSUR " &
            "WHERE IDET.IDPATIENT = " & patientId.ToString & " AND IDET.ISACTIVE  AND IFNULL(I.IDINSTYPE,0) = " & DM.InsTypePB33.IdWorkersComp.ToString & " " &
            "ORDER BY IDET.ID LIMIT 1"

        Return DM.GetDataFieldInt(sql)
    End Function

    ''' <summary>
    ''' Deletes the current claim and the rows that reference it, after a confirmation. Ids of 0 or
    ''' below are skipped.
    ''' </summary>
    Public Sub DeleteItem()
        Dim nId As Integer
        ItemsToOneString(Grid1(Grid1.CurrentRowIndex, 1), Grid1(Grid1.CurrentRowIndex, 3), Grid1(Grid1.CurrentRowIndex, 2))

        nId = Grid1(Grid1.CurrentRowIndex, 0)
        If nId <= 0 Then Exit Sub

        Dim result As Integer
        ' The style numbers add up MsgBoxStyle values: OKCancel (1), second button default (256),
        ' and a Critical (16) or Question (32) icon. Cancel is therefore the default, and a
        ' stronger icon warns when PAYNADJ rows reference the claim.
        If DM.IsIdInUse(nId, "PAYNADJ", "IDCLAIMS") Then
            result = MsgBox("There are transactions related to this claim." & vbCrLf & "Are you sure you want to delete it?", CStl(16 + 256 + 1), "Delete Claims")
        Else
            result = MsgBox("Are you sure you want to delete this claim?", CStl(32 + 256 + 1), "Delete Claims")
        End If
        If result = C_MB_OK Then

            'prior auth visited fixing: we should decease Visited in PriorAuth table to the Claim was removed.
            Dim nPriorAuthId As Integer = 0
            ' The prior-authorization link must be read before the claim row is deleted. The
            ' linked PRIORAUT row's VISITED count is lowered by one per deleted claim.
            nPriorAuthId = DM.GetDataFieldInt("SELECT IDPRIORAUT from CLAIMS WHERE ID = " & nId.ToString)
            If nPriorAuthId > 0 Then
                DM.Execute("UPDATE PRIORAUT SET VISITED = VISITED - 1 WHERE ID = " & nPriorAuthId.ToString)
            End If

            ' The claim row is removed first. Then its PAYNADJ, TRANSACT, PATDOCS and NOTES rows
            ' are deleted by claim id, and RefreshData is called with RF.C_Claims.
            DM.Claims.DeleteRowById(nId)

            DM.Execute("delete from PAYNADJ where IDCLAIMS=" & nId.ToString)
            DM.Execute("delete from TRANSACT where IDCLAIMS=" & nId.ToString)
            DM.Execute("delete from PATDOCS where IDCLAIM=" & nId.ToString)
            DM.Execute("delete from NOTES where IDCLAIM=" & nId.ToString)
            RF.RefreshData(RF.C_Claims, -1)
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected claim into a new claim. UB04 claims are copied with their service lines
    ''' and opened for editing. CMS1500 claims are copied, then FrSchRepProcedure picks a new date
    ''' of service for the copied transactions. isRepeatMonth is passed only on the UB04 path.
    ''' </summary>
    Private Sub RepeatClaim(isRepeatMonth As Boolean)
        If Grid1.CurrentRowIndex = -1 Then Exit Sub

        Dim IdRepClaim As Integer = Grid1(Grid1.CurrentRowIndex, 0)
        ' This local variable shadows the field, so repeating a claim leaves the form's IdPatient
        ' unchanged.
        Dim IdPatient As Integer
        Dim rwOrig = DM.Claims.GetRowById(IdRepClaim)
        If rwOrig Is Nothing Then Exit Sub
        IdPatient = rwOrig.Item("IDPATIENT")

        ' The DBNull test comes first; AndAlso then skips the Boolean conversion for a null
        ' ISUB04.
        If Not IsDBNull(rwOrig.Item("ISUB04")) AndAlso rwOrig.Item("ISUB04") Then
            'UB04 claim
            Dim rwRepeatedUB = DM.Claims.GetRowById(IdRepClaim)
            ' The ID and all four insurance links are zeroed and the file date is set to today.
            ' The id returned by SaveRow is stored back as the row ID, and that id then keys the
            ' insurance history, the service-line copy and the edit form.
            rwRepeatedUB.Item("ID") = 0
            rwRepeatedUB.Item("IDINSURDET") = 0
            rwRepeatedUB.Item("IDINSURPRI") = 0
            rwRepeatedUB.Item("IDINSURSEC") = 0
            rwRepeatedUB.Item("IDINSURTER") = 0
            rwRepeatedUB.Item("FILEDATE") = Today
            rwRepeatedUB.Item("ID") = DM.Claims.SaveRow(rwRepeatedUB)
            DM.SaveClaimInsurHistory(rwRepeatedUB.Item("ID"), rwRepeatedUB.Item("IDPATIENT"))

            DM.RepeatUBClaimServiceLines(IdRepClaim, rwRepeatedUB.Item("ID"), isRepeatMonth)
            Dim FUB As New FrClaimUB04Edit(rwRepeatedUB.Item("ID"), IdPatient, rwRepeatedUB.Item("ISICD10"))
            FUB.IsRepeatedClaim = True
            RF.Run(FUB)
            FUB = Nothing
            Exit Sub
        End If

        'CMS1500 claim:

        Dim DOS As Date = Today

        ' The CMS1500 copy is saved before the dialog opens, so it already has an id. Retry and OK
        ' both fill it with transactions; any other result deletes it again.
        Dim rwRepeated = DM.Claims.GetRowById(IdRepClaim)
        rwRepeated.Item("FILEDATE") = Today
        rwRepeated.Item("ID") = 0
        rwRepeated.Item("IDINSURDET") = 0
        rwRepeated.Item("IDINSURPRI") = 0
        rwRepeated.Item("IDINSURSEC") = 0
        rwRepeated.Item("IDINSURTER") = 0
        rwRepeated.Item("ID") = DM.Claims.SaveRow(rwRepeated)
        DM.SaveClaimInsurHistory(rwRepeated.Item("ID"), rwRepeated.Item("IDPATIENT"))

        ' The dialog receives the original claim id, and its TxDOS holds the date applied to every
        ' copied transaction.
        Dim F As New FrSchRepProcedure(IdRepClaim)
        Dim result As DialogResult = F.ShowDialog

        If result = Windows.Forms.DialogResult.Retry Then
            DOS = F.TxDOS.Value

            ' Each transaction of the original claim is fetched by id, pointed at the new claim,
            ' given the chosen date as both SERVFROM and SERVTO, and saved with ID 0. SaveRow's
            ' return value becomes its ID.
            Dim dv = DM.GetData("SELECT * FROM TRANSACT WHERE IDCLAIMS = " & IdRepClaim.ToString)
            If dv IsNot Nothing Then
                Dim rwTransact As DataRow
                For i As Integer = 0 To dv.Count - 1
                    rwTransact = DM.Transact.GetRowById(dv(i).Item("ID"))
                    rwTransact.Item("IDCLAIMS") = rwRepeated.Item("ID")
                    rwTransact.Item("SERVFROM") = DOS
                    rwTransact.Item("SERVTO") = DOS
                    rwTransact.Item("ID") = 0
                    rwTransact.Item("ID") = DM.Transact.SaveRow(rwTransact)
                Next
            End If

            ' The claim-level DOS is written with DtoC formatting. Payment adjustments are
            ' recalculated for the new claim, and then its PAYNADJ flags.
            DM.Execute(String.Format("UPDATE CLAIMS SET DOS = {0} where ID = {1}", DtoC(DOS), rwRepeated.Item("ID")))
            Main.UpdatePaynAdjAfterInsuranceChanged(rwRepeated.Item("ID"))
            DM.CalcClaimPaynAdjFlags(rwRepeated.Item("ID"))
            Dim IdClaim As Integer = rwRepeated.Item("ID")
            ' Retry continues straight into a modal edit of the new claim, marked as repeated.
            Dim F2 As New FrClaimEdit(IdClaim, IdPatient, rwRepeated.Item("ISICD10"), 0)
            F2.IsRepeatClaim = True
            F2.ShowDialog()
            F2.Dispose()
        ElseIf result = Windows.Forms.DialogResult.OK Then
            DOS = F.TxDOS.Value

            Dim dv = DM.GetData("SELECT * FROM TRANSACT WHERE IDCLAIMS = " & IdRepClaim.ToString)
            If dv IsNot Nothing Then
                Dim rwTransact As DataRow
                For i As Integer = 0 To dv.Count - 1
                    rwTransact = DM.Transact.GetRowById(dv(i).Item("ID"))
                    rwTransact.Item("IDCLAIMS") = rwRepeated.Item("ID")
                    rwTransact.Item("SERVFROM") = DOS
                    rwTransact.Item("SERVTO") = DOS
                    rwTransact.Item("ID") = 0
                    rwTransact.Item("ID") = DM.Transact.SaveRow(rwTransact)
                Next
            End If

            DM.Execute(String.Format("UPDATE CLAIMS SET DOS = {0} where ID = {1}", DtoC(DOS), rwRepeated.Item("ID")))
            Main.UpdatePaynAdjAfterInsuranceChanged(rwRepeated.Item("ID"))
            DM.CalcClaimPaynAdjFlags(rwRepeated.Item("ID"))
            ' OK only reloads the list, so the new claim appears without opening an editor.
            LoadData(True)
        Else
            ' Any other result removes the claim row that was saved before the dialog.
            DM.Claims.DeleteRowById(rwRepeated.Item("ID"))
        End If
        ' The dialog is disposed after every branch.
        F.Dispose()
    End Sub

    Private Sub BtRepeatProc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRepeatProc.Click
        RepeatClaim(False)
    End Sub

    Private Sub BtRepeatMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRepeatMonth.Click
        RepeatClaim(True)
    End Sub

    ''' <summary>
    ''' Reloads the list while keeping the user's sort and current row. If a row's ID equals
    ''' IdAddedClaim, that row is selected instead. Because the sort is restored before the search,
    ''' the found index matches the grid row.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        Dim sSort As String = ""
        Dim nCurRowIdx As Integer = 0

        If Grid1 IsNot Nothing Then
            If dvClaims IsNot Nothing Then
                nCurRowIdx = Grid1.CurrentRowIndex
                sSort = dvClaims.Sort
            End If
        End If

        ' The grid is unbound first. LoadData() only rebinds in all-patients mode, and the
        ' explicit bind below covers both modes.
        Grid1.DataSource = Nothing

        LoadData()

        ' Overrides the default "[_LASTNAME]" sort that LoadData sets. An empty string here leaves
        ' the view unsorted.
        dvClaims.Sort = sSort

        For i As Integer = 0 To dvClaims.Count - 1
            If CInt(dvClaims(i)("ID")) = IdAddedClaim Then
                nCurRowIdx = i
                Exit For
            End If
        Next

        Grid1.DataSource = dvClaims
        Grid1.SelectRow(nCurRowIdx)
        Grid1.Refresh()
    End Sub

    ''' <summary>
    ''' Queries the claims and returns False when the query gives no view. The TRANSACT join yields
    ''' one row per service line, so grouping merges them back to one row per claim. MIN and MAX of
    ''' SERVFROM give the first and last service dates, and the flags are aggregated with
    ''' MAX(IFNULL(...,0)). PICODE is the claim's insurer code or, failing that, the patient's
    ''' newest active primary insurer code.
    ''' </summary>
    Private Function LoadData(Optional ByVal IsReload As Boolean = False) As Boolean
        Dim i As Integer

        If CanSelectPatient Then
            ' All-patients query: only the provider clause from SC.GetUserFilterIn() and
            ' ClaimsFilter limit it. The PINS join matches only when the claim's insurance detail
            ' is its primary one, and IINS only when it is not; SetFilter chooses between them for
            ' the primary and Independent filters.
            dvClaims = DM.GetData("select CLAIMS.ID, CLAIMS.ISUB04,CLAIMS.BALANCE , CLAIMS.IDPATIENT, PATIENT1.LASTNAME as _LASTNAME, " &
                           "PATIENT1.FIRSTNAME as _FIRSTNAME, PATIENT1.PAN as _PAN, PATIENT1.PAN as PANNUM, " &
                           "IFNULL(INSUR.CODE, APINSUR.CODE) as PICODE, PATIENT1.MIDDLENAME as _MIDDLENAME, " &
                           "PHYS.LASTNAME as PHYSLNAME, PHYS.FIRSTNAME as PHYSFNAME, PATIENT2.NOINSUR, " &
                           "CLAIMS.CLAIMSNTXT AS CLAIMSNTXT, " &
                           "PHYS.CODE as PHYSCODE, min(TRANSACT.SERVFROM) as SERVFROM, max(TRANSACT.SERVFROM) as SERVFROM2, " &
                           "MAX(IFNULL(CLAIMS.NEEDSREBILLED,0)) AS NEEDSREBILLED, " &
                           "MAX(IFNULL(CLAIMS.REBILLREASON,'')) AS REBILLREASON, " &
                           "MAX(IFNULL(CLAIMS.ISPRIBILL,0)) AS ISPRIBILL, " &
                           "MAX(IFNULL(CLAIMS.ISPRIPAID,0)) AS ISPRIPAID, " &
                           "MAX(IFNULL(CLAIMS.ISSECBILL,0)) AS ISSECBILL, " &
                           "MAX(IFNULL(CLAIMS.ISSECPAID,0)) AS ISSECPAID, " &
                           "MAX(IFNULL(CLAIMS.ISTERBILL,0)) AS ISTERBILL, " &
                           "MAX(IFNULL(CLAIMS.ISTERPAID,0)) AS ISTERPAID, " &
                           "MAX(IFNULL(CLAIMS.ISINDBILL,0)) AS ISINDBILL, " &
                           "MAX(IFNULL(CLAIMS.ISPATBILL,0)) AS ISPATBILL, " &
                           "MAX(IFNULL(CLAIMS.IDINSURPRI,0)) AS IDINSURPRI, " &
                           "MAX(IFNULL(CLAIMS.IDINSURSEC,0)) AS IDINSURSEC, " &
                           "MAX(IFNULL(CLAIMS.IDINSURTER,0)) AS IDINSURTER " &
                           "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                           "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                           "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " &
                           "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " &
                           "left join INSURDETAILS PINS on CLAIMS.IDINSURDET = PINS.ID and CLAIMS.IDINSURDET = CLAIMS.IDINSURPRI " &
                           "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                           "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                           "left join INSURDETAILS APINS on APINS.ID = (select MAX(APINS2.ID) from INSURDETAILS APINS2 where APINS2.IDPATIENT = CLAIMS.IDPATIENT AND trim(upper(APINS2.INSTYPE))='PRIMARY' AND APINS2.ISACTIVE) " &
                           "left join INSUR APINSUR on APINSUR.ID = APINS.IDINSUR " &
                           "left join INSUR on CLAIMS.IDINSUR = INSUR.ID " &
                           "left join PHYS on PHYS.ID = CLAIMS.IDRENDPROV " &
                           "where PHYS.ID " & SC.GetUserFilterIn() & " " & ClaimsFilter & " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 order by _LASTNAME,_FIRSTNAME ")
        Else
            ' Per-patient query: it adds open-balance, unpaid and patient-id conditions, and sorts
            ' each patient's claims newest service date first. ClaimsFilter follows the patient id
            ' directly, relying on its leading " AND".
            dvClaims = DM.GetData("select CLAIMS.ID, CLAIMS.ISUB04,CLAIMS.BALANCE , CLAIMS.IDPATIENT, PATIENT1.LASTNAME as _LASTNAME, " &
                           "PATIENT1.FIRSTNAME as _FIRSTNAME, PATIENT1.PAN as _PAN, PATIENT1.PAN as PANNUM, " &
                           "IFNULL(INSUR.CODE, APINSUR.CODE) as PICODE, PATIENT1.MIDDLENAME as _MIDDLENAME, " &
                           "PHYS.LASTNAME as PHYSLNAME, PHYS.FIRSTNAME as PHYSFNAME, PHYS.CODE as PHYSCODE, " &
                           "PATIENT2.NOINSUR, CLAIMS.CLAIMSNTXT AS CLAIMSNTXT, min(TRANSACT.SERVFROM) as SERVFROM, max(TRANSACT.SERVFROM) as SERVFROM2, " &
                           "MAX(IFNULL(CLAIMS.NEEDSREBILLED,0)) AS NEEDSREBILLED, " &
                           "MAX(IFNULL(CLAIMS.REBILLREASON,'')) AS REBILLREASON, " &
                           "MAX(IFNULL(CLAIMS.ISPRIBILL,0)) AS ISPRIBILL, " &
                           "MAX(IFNULL(CLAIMS.ISPRIPAID,0)) AS ISPRIPAID, " &
                           "MAX(IFNULL(CLAIMS.ISSECBILL,0)) AS ISSECBILL, " &
                           "MAX(IFNULL(CLAIMS.ISSECPAID,0)) AS ISSECPAID, " &
                           "MAX(IFNULL(CLAIMS.ISTERBILL,0)) AS ISTERBILL, " &
                           "MAX(IFNULL(CLAIMS.ISTERPAID,0)) AS ISTERPAID, " &
                           "MAX(IFNULL(CLAIMS.ISINDBILL,0)) AS ISINDBILL, " &
                           "MAX(IFNULL(CLAIMS.ISPATBILL,0)) AS ISPATBILL, " &
                           "MAX(IFNULL(CLAIMS.IDINSURPRI,0)) AS IDINSURPRI, " &
                           "MAX(IFNULL(CLAIMS.IDINSURSEC,0)) AS IDINSURSEC, " &
                           "MAX(IFNULL(CLAIMS.IDINSURTER,0)) AS IDINSURTER " &
                           "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                           "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " &
                           "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " &
                           "left join INSURDETAILS PINS on CLAIMS.IDINSURDET = PINS.ID and CLAIMS.IDINSURDET = CLAIMS.IDINSURPRI " &
                           "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                           "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                           "left join INSURDETAILS APINS on APINS.ID = (select MAX(APINS2.ID) from INSURDETAILS APINS2 where APINS2.IDPATIENT = CLAIMS.IDPATIENT AND trim(upper(APINS2.INSTYPE))='PRIMARY' AND APINS2.ISACTIVE) " &
                           "left join INSUR APINSUR on APINSUR.ID = APINS.IDINSUR " &
                           "left join INSUR on CLAIMS.IDINSUR = INSUR.ID " &
                           "left join PHYS on PHYS.ID = CLAIMS.IDRENDPROV " &
                           "where PHYS.ID " & SC.GetUserFilterIn() & " AND CLAIMS.BALANCE <> 0 AND not CLAIMS.PAID AND CLAIMS.IDPATIENT=" & IdPatient.ToString & ClaimsFilter & " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 order by _LASTNAME,_FIRSTNAME, SERVFROM DESC ")
        End If

        If dvClaims Is Nothing Then Return False

        ' The table name must match GridInit's MappingName "CLAIMS", or the grid would not apply
        ' the column styles.
        dvClaims.Table.TableName = "CLAIMS"
        ' These display columns are filled row by row in UpdateFields. _REBILLTOOLTIP has no grid
        ' column and is read only by the mouse-move tooltip.
        dvClaims.Table.Columns.Add("_RENDPROV")
        dvClaims.Table.Columns.Add("_INSURANCE")
        dvClaims.Table.Columns.Add("_BILLSTATUS")
        dvClaims.Table.Columns.Add("_REBILLTOOLTIP")
        UpdateFields()

        dvClaims.Sort = "[_LASTNAME]"
        ' Without IsReload, the per-patient mode leaves binding to GridInit or to the caller.
        If CanSelectPatient Or IsReload Then Grid1.DataSource = dvClaims

        Return True
    End Function

    ''' <summary>
    ''' Defines the grid columns. Their order fixes the indices used elsewhere: 0 ID, 8 BALANCE, 11
    ''' ISUB04, 12 status. A width of 0 hides ID and ISUB04. Both PAN branches add the same column;
    ''' only the second right-aligns it.
    ''' </summary>
    Private Sub GridInit()
        Grid1.TableStyles(0).MappingName = "CLAIMS"
        Grid1.AddTextColumn("ID", "Id", 0)
        If SI.IsPAN2 Then
            Grid1.AddTextColumn("_PAN", "PAN", 65)

        Else
            Grid1.AddTextColumn("_PAN", "PAN", 65)
            Grid1.TableStyles(0).GridColumnStyles(1).Alignment = HorizontalAlignment.Right
        End If

        Grid1.AddTextColumn("_LASTNAME", "Last Name", 65, 1000)
        Grid1.AddTextColumn("_FIRSTNAME", "First Name", 60, 1000)
        Grid1.AddTextColumn("_MIDDLENAME", "MI", 22, 40)
        Grid1.AddDateColumn("SERVFROM", "DoS", 65)
        Grid1.AddDateColumn("SERVFROM2", "To DoS", 65)
        Grid1.AddTextColumn("CLAIMSNTXT", "Claim Id", 65)
        Grid1.AddTextColumn("BALANCE", "Balance", 56)
        Grid1.TableStyles(0).GridColumnStyles(8).Alignment = HorizontalAlignment.Right
        Grid1.AddTextColumn("_RENDPROV", "Rendering Provider", 150)
        Grid1.AddTextColumn("_INSURANCE", "Insurance", 80)
        Grid1.AddTextColumn("ISUB04", "ISUB04", 0)
        Grid1.AddTextColumn("_BILLSTATUS", "Status", 135)

        Grid1.DataSource = dvClaims
        Grid1.SelectRow(0)

        IsGridFilled = True
    End Sub

    ''' <summary>
    ''' Fills the computed columns for every row of the table, whatever the view's sort. A null
    ''' PICODE shows "Patient". The provider shows as "LNAME, FNAME (CODE)" with each part trimmed.
    ''' </summary>
    Private Sub UpdateFields()
        Dim rw As DataRow
        For Each rw In dvClaims.Table.Rows
            If TypeOf rw.Item("PICODE") Is DBNull Then
                rw.Item("_INSURANCE") = "Patient"
            Else
                rw.Item("_INSURANCE") = rw.Item("PICODE")
            End If

            rw.Item("_RENDPROV") = CStr(rw.Item("PHYSLNAME")).Trim + ", " + CStr(rw.Item("PHYSFNAME")).Trim + " (" + rw.Item("PHYSCODE").ToString.Trim + ")"
            rw.Item("_BILLSTATUS") = GetClaimTableBillingStatus(rw)
            rw.Item("_REBILLTOOLTIP") = GetClaimTableRebillToolTip(rw)

        Next
    End Sub

    ''' <summary>
    ''' Picks the first matching state in order: patient billing pending, patient next, secondary
    ''' billed, secondary next, primary billed, else ready for primary. NEEDSREBILLED swaps in the
    ''' rebill wording. Example: primary billed and paid, secondary id 5, not yet billed, no patient
    ''' bill, no tertiary. The patient checks fail because secondary is unpaid, and so does
    ''' secondary billed, so the result is "Ready to Bill Secondary".
    ''' </summary>
    Private Function GetClaimTableBillingStatus(rw As DataRow) As String
        Dim needsRebill As Boolean = GetClaimTableBool(rw, "NEEDSREBILLED")

        If IsClaimTablePatientBillingPending(rw) Then Return If(needsRebill, "Ready to Rebill Patient", "Patient Billing Pending")
        If IsClaimTablePatientBillingNext(rw) Then Return If(needsRebill, "Ready to Rebill Patient", "Ready to Bill Patient")
        If IsClaimTableSecondaryBilled(rw) Then Return If(needsRebill, "Ready to Rebill Secondary", "Secondary Billed")
        If IsClaimTableSecondaryBillingNext(rw) Then Return If(needsRebill, "Ready to Rebill Secondary", "Ready to Bill Secondary")
        If GetClaimTableBool(rw, "ISPRIBILL") Then Return If(needsRebill, "Ready to Rebill Primary", "Primary Billed")
        Return If(needsRebill, "Primary Changes Made", "Ready to Bill Primary")
    End Function

    ''' <summary>
    ''' Returns empty unless NEEDSREBILLED is set. A blank reason gets default text, and any other
    ''' reason gets a final period, so "Payer changed" becomes "Payer changed.".
    ''' </summary>
    Private Function GetClaimTableRebillToolTip(rw As DataRow) As String
        If Not GetClaimTableBool(rw, "NEEDSREBILLED") Then Return ""

        Dim reason As String = GetClaimTableString(rw, "REBILLREASON").Trim
        If reason.Length = 0 Then Return "Bill-impacting claim changes were saved."
        If Not reason.EndsWith(".") Then reason += "."
        Return reason
    End Function

    ''' <summary>
    ''' Secondary billing is next once a secondary exists, primary is paid and secondary is not yet
    ''' billed.
    ''' </summary>
    Private Function IsClaimTableSecondaryBillingNext(rw As DataRow) As Boolean
        Return GetClaimTableInt(rw, "IDINSURSEC") > 0 AndAlso
            GetClaimTableBool(rw, "ISPRIPAID") AndAlso
            Not GetClaimTableBool(rw, "ISSECBILL")
    End Function

    ''' <summary>
    ''' Billed to secondary but not yet paid by it.
    ''' </summary>
    Private Function IsClaimTableSecondaryBilled(rw As DataRow) As Boolean
        Return GetClaimTableBool(rw, "ISSECBILL") AndAlso Not GetClaimTableBool(rw, "ISSECPAID")
    End Function

    ''' <summary>
    ''' The patient is billed next only after the last payer on the claim has paid: tertiary if
    ''' present, else secondary, else primary. A claim with no primary, or already billed to the
    ''' patient, never qualifies.
    ''' </summary>
    Private Function IsClaimTablePatientBillingNext(rw As DataRow) As Boolean
        If GetClaimTableBool(rw, "ISPATBILL") Then Return False

        If GetClaimTableInt(rw, "IDINSURPRI") <= 0 Then Return False
        If GetClaimTableInt(rw, "IDINSURTER") > 0 Then Return GetClaimTableBool(rw, "ISTERPAID")
        If GetClaimTableInt(rw, "IDINSURSEC") > 0 Then Return GetClaimTableBool(rw, "ISSECPAID")
        Return GetClaimTableBool(rw, "ISPRIPAID")
    End Function

    Private Function IsClaimTablePatientBillingPending(rw As DataRow) As Boolean
        Return GetClaimTableBool(rw, "ISPATBILL")
    End Function

    ''' <summary>
    ''' Together with the two helpers below, this returns a neutral value (False, 0, "") for a
    ''' missing row, a missing column or DBNull, so a query without a column cannot throw here.
    ''' </summary>
    Private Function GetClaimTableBool(rw As DataRow, fieldName As String) As Boolean
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(fieldName) OrElse rw.IsNull(fieldName) Then Return False

        Return Convert.ToInt32(rw(fieldName)) <> 0
    End Function

    Private Function GetClaimTableInt(rw As DataRow, fieldName As String) As Integer
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(fieldName) OrElse rw.IsNull(fieldName) Then Return 0

        Return Convert.ToInt32(rw(fieldName))
    End Function

    Private Function GetClaimTableString(rw As DataRow, fieldName As String) As String
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(fieldName) OrElse rw.IsNull(fieldName) Then Return ""

        Return Convert.ToString(rw(fieldName))
    End Function

    ''' <summary>
    ''' Reloads like ReLoadData, but uses a "[_PAN]" sort when no view exists yet. It keeps the
    ''' previous row index only while it is below the new row count; otherwise it selects row 0 when
    ''' there are any rows.
    ''' </summary>
    Private Sub ClaimsChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
        Dim sSort As String
        Dim nCurRowIdx As Integer

        If dvClaims Is Nothing Then
            sSort = "[_PAN]"
            nCurRowIdx = -1
        Else
            sSort = dvClaims.Sort
            nCurRowIdx = Grid1.CurrentRowIndex
        End If

        Me.Grid1.DataSource = Nothing

        LoadData()

        dvClaims.Sort = sSort
        Grid1.DataSource = dvClaims

        If nCurRowIdx > -1 And nCurRowIdx < dvClaims.Table.Rows.Count Then
            Grid1.SelectRow(nCurRowIdx)
        ElseIf dvClaims.Table.Rows.Count > 0 Then
            Grid1.SelectRow(0)
        End If

        Grid1.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the rebill reason of the row under the pointer as the grid tooltip. The hit-test row
    ''' is used as an index into dvClaims, which matches because the grid shows the view in its
    ''' order. Leaving the cells clears the tooltip once.
    ''' </summary>
    Private Sub Grid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseMove
        If dvClaims Is Nothing Then Exit Sub
        If dvClaims.Count = 0 Then Exit Sub

        Dim hti As DataGrid.HitTestInfo = Grid1.HitTest(e.X, e.Y)

        If hti.Type = DataGrid.HitTestType.Cell AndAlso hti.Row >= 0 AndAlso hti.Row < dvClaims.Count Then
            ' SetToolTip runs only when the pointer enters a new row, not on every movement inside
            ' it.
            If hti.Row <> LastClaimStatusToolTipRow Then
                EnsureClaimStatusToolTip()
                LastClaimStatusToolTipRow = hti.Row

                Dim status As String = ""
                If dvClaims(hti.Row).Row.Table.Columns.Contains("_REBILLTOOLTIP") Then
                    status = Convert.ToString(dvClaims(hti.Row).Item("_REBILLTOOLTIP")).Trim
                End If
                ClaimStatusToolTip.SetToolTip(Grid1, status)
            End If
        Else
            If LastClaimStatusToolTipRow <> -1 AndAlso ClaimStatusToolTip IsNot Nothing Then
                ClaimStatusToolTip.SetToolTip(Grid1, "")
                LastClaimStatusToolTipRow = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ClaimsFilter from scratch. Names and PAN are trimmed and uppercased, backslashes
    ''' and single quotes are doubled, and names are matched as prefixes (ab'c becomes LIKE
    ''' 'AB''C%'). Provider index 0 and insurer values below 1 add no clause. The closed-claims box,
    ''' when unchecked, keeps only claims with a balance that are not paid.
    ''' </summary>
    Private Sub SetFilter()
        ClaimsFilter = ""
        If TxLastName.Text.Trim <> "" Then ClaimsFilter += String.Format(" AND trim(upper(patient1.lastname)) like '{0}%' ", TxLastName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''"))
        If TxFirstName.Text.Trim <> "" Then ClaimsFilter += String.Format(" AND trim(upper(patient1.firstname)) like '{0}%' ", TxFirstName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''"))
        If TxPAN.Text.Trim <> "" Then ClaimsFilter += String.Format(" AND trim(upper(patient1.pan)) = '{0}' ", TxPAN.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''"))
        If CmProvider.SelectedIndex <> 0 Then ClaimsFilter += String.Format(" AND CLAIMS.IDRENDPROV = {0} ", CmProvider.Value)
        If CmInsPrimary.Value >= 1 Then ClaimsFilter += String.Format(" AND PINS.IDINSUR = {0} ", CmInsPrimary.Value)
        If CmInsSecondary.Value >= 1 Then ClaimsFilter += String.Format(" AND SINS.IDINSUR = {0} ", CmInsSecondary.Value)
        If CmInsTertiary.Value >= 1 Then ClaimsFilter += String.Format(" AND TINS.IDINSUR = {0} ", CmInsTertiary.Value)
        If CmInsDependent.Value >= 1 Then ClaimsFilter += String.Format(" AND IINS.IDINSUR = {0} ", CmInsDependent.Value)

        ' A date box equal to 12/30/1899 contributes no bound. Two set dates give BETWEEN, and one
        ' set date gives a one-sided range on SERVFROM.
        If TxClaimsFrom.Value <> #12/30/1899# And TxClaimsTo.Value <> #12/30/1899# Then
            ClaimsFilter += String.Format(" AND (SERVFROM between {0} and {1}) ", DtoC(TxClaimsFrom.Value), DtoC(TxClaimsTo.Value))
        ElseIf TxClaimsFrom.Value <> #12/30/1899# And TxClaimsTo.Value = #12/30/1899# Then
            ClaimsFilter += String.Format(" AND (SERVFROM >= {0}) ", DtoC(TxClaimsFrom.Value))
        ElseIf TxClaimsFrom.Value = #12/30/1899# And TxClaimsTo.Value <> #12/30/1899# Then
            ClaimsFilter += String.Format(" AND (SERVFROM <= {0}) ", DtoC(TxClaimsTo.Value))
        End If

        If Not ChIsClosedClaims.Checked Then ClaimsFilter += " AND CLAIMS.BALANCE <> 0 AND not CLAIMS.PAID "
    End Sub

    ''' <summary>
    ''' Unbinds the grid and calls RF.Close(Me) when the window handle is destroyed.
    ''' </summary>
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        Grid1.DataSource = Nothing
        RF.Close(Me)
    End Sub

    ''' <summary>
    ''' SetFilter must run before LoadData, which reads ClaimsFilter when it builds the query.
    ''' </summary>
    Private Sub BtFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFind.Click
        Main.WaitShow()
        SetFilter()
        LoadData()
        Main.WaitDelete()
    End Sub

    ''' <summary>
    ''' Exports every claim in the current view, one spreadsheet row per transaction. The ids are
    ''' joined as "12, 15, 20, " and the trailing comma is trimmed for the IN list. UB04 claims take
    ''' diagnoses from the claim; others take them from each transaction line.
    ''' </summary>
    Private Sub BtExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcel.Click
        If dvClaims Is Nothing Then
            MsgBox("No data!")
            Exit Sub
        End If

        If dvClaims.Count = 0 Then
            MsgBox("No data!")
            Exit Sub
        End If

        Dim SqlIn As String = ""
        For i As Integer = 0 To dvClaims.Count - 1
            SqlIn += dvClaims(i).Item("ID").ToString + ", "
        Next
        If SqlIn.Trim.EndsWith(",") Then
            SqlIn = SqlIn.Trim.Substring(0, SqlIn.Trim.Length - 1)
        End If

        Dim SqlCommand As String = ""
        SqlCommand = "" &
            "select " &
            "p1.pan,p1.LASTNAME,p1.FIRSTNAME,p2.ADDRESS1 as PatientAddress,p2.CITY PatientCity,PatStates.CODE as PatientState, p2.ZIPCODE as PatientZIP, " &
            "p2.CONPHONE as PatientPhone, p2.sex, p2.dob as DOB, p2.ssn, c.LOCDATE as InjuryDate, " &
            "C.ID as ClaimID, T.ID as BillID, " &
            "idet.IDNO as InsuranceID, idet.GROUPNO as GroupNo, " &
            "idet.EMPLOYER as Employer, t.SERVFROM as DateOfVisit, " &
            "if(c.isub04 ,ubCodes.code,proc.code) as CPT, " &
            "t.UNITSDAYS as units, t.UNITSCHARG as Charge, " &
            " IF(C.ISUB04, PRINDIAG.CODE , D1.CODE) AS DIAG1, " &
            "IF(C.ISUB04, D1UB.CODE , D2.CODE) AS DIAG2, " &
            "IF(C.ISUB04, D2UB.CODE , D3.CODE) AS DIAG3, " &
            "IF(C.ISUB04, D3UB.CODE , D4.CODE) AS DIAG4, " &
            "IF(C.ISUB04, D4UB.CODE , D5.CODE) AS DIAG5, " &
            "IF(C.ISUB04, D5UB.CODE , D6.CODE) AS DIAG6, " &
            "'' as DiagnosisPointer, i.name as InsuranceName, " &
            "i.ADDRESS as InsuranceAddress, " &
            "i.CITY as InsuranceCity, InsurStates.CODE as InsuranceState, i.zip as InsuranceZip, " &
            "i.PHONE as InsurancePhone, i.IDENTIF as PayerID, " &
            "servpl.code as POS, f.FACILITY as POSName, " &
            "f.ADDRESS as POSAddress, f.city as POSCity, facilityStates.code as POSState, " &
            "f.ZIP as POSZip, f.FACNPI as POSNPI, " &
            "phys.CODE as ProviderCode, phys.FIRSTNAME as ProviderFirstName, " &
            "phys.LASTNAME as ProviderLastName, phys.LICENSE as ProviderLicNo, " &
            "phys.BILLNPI as ProviderNPI, " &
            "p1.PATRECNUM as PatientRecordNo, " &
            "ref.code as ReferringCode, " &
            "ref.FirstName as ReferringFirstName, ref.LastName as ReferringLastName " &
            "from transact t " &
            "inner join patient1 p1 on p1.id = t.IDPATIENT " &
            "left join patient2 p2 on p2.id = t.IDPATIENT " &
            "left join states PatStates on PatStates.id = p2.IDSTATE " &
            "left join claims c on c.id = t.IDCLAIMS " &
            "left join insurdetails idet on idet.id = c.IDINSURPRI " &
            "left join proccode proc on proc.id = t.IDPROCCODE " &
            "left join diagnos d1 on d1.id = t.IDDIAGNOS " &
            "left join diagnos d2 on d2.id = t.IDDIAGNOS2 " &
            "left join diagnos d3 on d3.id = t.IDDIAGNOS3 " &
            "left join diagnos d4 on d4.id = t.IDDIAGNOS4 " &
            "left join diagnos d5 on d5.id = t.IDDIAGNOS5 " &
            "left join diagnos d6 on d6.id = t.IDDIAGNOS6 " &
            "left join insur i on i.id = idet.IDINSUR " &
            "left join states InsurStates on InsurStates.id = i.IDSTATE " &
            "left join facility f on f.id = c.IDFACILITY " &
            "left join states facilityStates on facilityStates.id = f.IDSTATE " &
            "left join phys on phys.id = c.IDRENDPROV " &
            "left join phys ref on ref.id = c.IDREFPROV " &
            "left join ubcodes on ubcodes.id = t.IDUBCODE " &
            "LEFT JOIN DIAGNOS D1UB ON D1UB.ID = C.IDDIAGNOS1 " &
            "LEFT JOIN DIAGNOS D2UB ON D2UB.ID = C.IDDIAGNOS2 " &
            "LEFT JOIN DIAGNOS D3UB ON D3UB.ID = C.IDDIAGNOS3 " &
            "LEFT JOIN DIAGNOS D4UB ON D4UB.ID = C.IDDIAGNOS4 " &
            "LEFT JOIN DIAGNOS D5UB ON D5UB.ID = C.IDDIAGNOS5 " &
            "LEFT JOIN DIAGNOS PRINDIAG ON PRINDIAG.ID = C.IDPRINDIAG " &
            "LEFT JOIN SERVPL on SERVPL.id = t.IDSERVPL " &
            "WHERE C.ID IN (" + SqlIn + ")"

        Dim dv As DataView = DM.GetData(SqlCommand)

        If dv Is Nothing Then Exit Sub

        For i As Integer = 0 To dv.Count - 1
            Dim pointer As String = ""
            ' DiagnosisPointer is selected as an empty string and filled here with one letter per
            ' non-blank diagnosis; DIAG1 and DIAG3 alone give "AC".
            If dv(i).Item("diag1").ToString.Trim.Length > 0 Then pointer = pointer + "A"
            If dv(i).Item("diag2").ToString.Trim.Length > 0 Then pointer = pointer + "B"
            If dv(i).Item("diag3").ToString.Trim.Length > 0 Then pointer = pointer + "C"
            If dv(i).Item("diag4").ToString.Trim.Length > 0 Then pointer = pointer + "D"
            If dv(i).Item("diag5").ToString.Trim.Length > 0 Then pointer = pointer + "E"
            If dv(i).Item("diag6").ToString.Trim.Length > 0 Then pointer = pointer + "F"
            dv(i).Item("DiagnosisPointer") = pointer
        Next

        ' A query that returns no rows ends here; the loop above does nothing for zero rows.
        If dv.Count = 0 Then
            MsgBox("No data matches your search criteria")
            Exit Sub
        End If

        Dim Doc = New ClosedXML.Excel.XLWorkbook

        Doc.Worksheets.Add(dv.ToTable(), "Claims")
        Dim dlg As New FolderBrowserDialog
        If dlg.ShowDialog = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            ' The name starts with a backslash so it can be appended directly to the chosen folder
            ' path; the timestamp makes it differ between runs.
            Dim FileName As String = "\melvenia_claims_" + Now.ToString("dd_MM_yyyy_hh_mm_ss") + ".xlsx"

            Doc.SaveAs(dlg.SelectedPath & FileName)

            Try
                ' The path is wrapped in quotes so a folder with spaces is passed as one argument.
                ' Any failure to start the process shows a message, and Finally restores the
                ' cursor.
                System.Diagnostics.Process.Start("excel.exe", """" & dlg.SelectedPath & FileName & """")
            Catch ex As Exception
                MsgBox("Microsoft Excel is missing or not configured at windows Path properly")
            Finally
                Me.Cursor = Cursors.Default
            End Try

        End If
    End Sub
End Class
