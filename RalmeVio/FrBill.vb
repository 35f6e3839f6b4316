''' <summary>
''' Lists claims that are ready for paper or electronic billing, lets the user tick some of them,
''' and then either prints them as claim forms or exports them to a submission file. It can also
''' move files to and from a clearinghouse over SFTP. The bill type passed to the constructor is
''' fixed for the form's life and decides which controls are shown and which of RunPaper or
''' RunElectronic the Run method calls. Run picks a SQL builder from the bill-to, form-type,
''' provider, clearinghouse and status choices, decorates the result in UpdateFields and binds the
''' DataView to GridClaims. The search box filter, IsGridTicked, the print path and the export path
''' all read that same bound DataView, so a search has to load the grid before printing or
''' exporting, and any change of criteria clears it again.
''' </summary>
Public Class FrBill

    ''' <summary>
    ''' Public so a caller can read it after the form closes. It is filled only by
    ''' CaptureProcessedClaimIds after a print is confirmed, and it never holds duplicates or IDs of
    ''' zero or less.
    ''' </summary>
    Public ProcessedClaimIds As New ArrayList
    ''' <summary>
    ''' Holds a BillTypeEnum value as an Integer. It is set once in the constructor, before FormNew
    ''' runs, and every later branch between paper and electronic compares against it.
    ''' </summary>
    Dim billType As Integer
    ''' <summary>
    ''' Copied from ChNewANSIStructure each time BtElectronic is clicked. It then decides, together
    ''' with ChIs5010Struct, which CMS-1500 export writer gets created.
    ''' </summary>
    Dim IsUseNewStructure As Boolean = False
    ''' <summary>
    ''' The header panel also serves as the marker that the modern shell exists: BuildModernShell
    ''' returns early once it is set, and ApplyModernLayout does nothing while it is Nothing.
    ''' </summary>
    Private PnHeader As System.Windows.Forms.Panel
    Private LbHeaderTitle As System.Windows.Forms.Label
    Private WithEvents BtHeaderClose As System.Windows.Forms.Button
    Private LbResultsTitle As System.Windows.Forms.Label
    Private LbResultsHint As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared WithEvents so that the Enter, Leave and TextChanged handlers attach when
    ''' BuildModernShell assigns the control. Its placeholder text is treated everywhere as an empty
    ''' search.
    ''' </summary>
    Private WithEvents TxSearchClaims As System.Windows.Forms.TextBox
    Private WithEvents BtSftpResponses As System.Windows.Forms.Button
    Private WithEvents BtImportResponseFile As System.Windows.Forms.Button
    ''' <summary>
    ''' This column name is spliced straight into the SQL text by GetLastClearinghouseId,
    ''' SaveLastClearinghouseSelection and EnsureLastClearinghouseField, so it has to stay a plain
    ''' SQL identifier.
    ''' </summary>
    Private Const LastClearinghouseFieldName As String = "LASTCLRHOUSEID"
    ''' <summary>
    ''' Set only while RestoreLastClearinghouseSelection changes CmMedicare. It stops the
    ''' SelectedIndexChanged handler from writing the value being restored straight back to the
    ''' database.
    ''' </summary>
    Private IsRestoringClearinghouseSelection As Boolean = False


    ''' <summary>
    ''' Passed to the constructor. Any value other than 1 or 2 leaves the form with an empty title,
    ''' and both Run and UpdateSftpButtons then treat it as neither type.
    ''' </summary>
    Public Enum BillTypeEnum
        PAPER = 1
        ELECTRONIC = 2
    End Enum


    ''' <summary>
    ''' The values 0 to 3 line up with the order in which FormNew adds items to CmBillTo. That is
    ''' why CmBillTo.SelectedIndex can be set straight from an enum member, and any reordering of
    ''' either one breaks that link.
    ''' </summary>
    Public Enum BillTo
        PRIMARY = 0
        SECONDARY = 1
        TERTIARY = 2
        INDEPENDENT = 3
    End Enum

    ''' <summary>
    ''' InitializeComponent has to run first so the designer controls exist. billType has to be
    ''' stored before FormNew, because FormNew branches on it to show or hide controls.
    ''' </summary>
    Public Sub New(ByVal billType As BillTypeEnum)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.billType = CInt(billType)

        FormNew()
    End Sub

    ''' <summary>
    ''' Sets up the controls for the chosen bill type, fills the combo boxes, and then builds and
    ''' lays out the modern shell. The title is set before BuildModernShell runs because the header
    ''' label copies Me.Text only once, when it is created.
    ''' </summary>
    Private Sub FormNew()
        If billType = BillTypeEnum.PAPER Then
            Me.Text = "Paper Billing"
            ' Setting ClientSize here raises Resize before the shell exists; the guard at the top
            ' of ApplyModernLayout is what makes that call harmless.
            Me.ClientSize = New System.Drawing.Size(800, 680)
            ChDebug.Visible = False
            BtElectronic.Enabled = False
            CmMedicare.Visible = False
            LbMedicare.Visible = False
            ChIs5010Struct.Visible = False
        ElseIf billType = BillTypeEnum.ELECTRONIC Then
            Me.Text = "Electronic Billing"
            ' The debug checkbox is offered for electronic billing only when Main.IsUser is false.
            ' When it is ticked, marking and flag updates in MarkClaimsAsProcessed are skipped and
            ' the exported file opens in Notepad.
            If Not Main.IsUser Then
                ChDebug.Visible = True
            Else
                ChDebug.Visible = False
            End If

            ' When the list holds exactly two items, the second one is selected automatically.
            ' Index 0 is treated throughout as no clearinghouse chosen, as in RunElectronic and
            ' GetSelectedClearinghouseRow.
            CmMedicare.ReloadData()
            If CmMedicare.Items.Count = 2 Then
                CmMedicare.SelectedIndex = 1
            End If
        Else
            Me.Text = ""
        End If

        ' The same rule as for the clearinghouse applies here: with two items the single real
        ' entry is preselected. Leaving index 0 selected makes the claim queries match every
        ' rendering provider.
        CmProvider.ReloadData()
        If CmProvider.Items.Count = 2 Then
            CmProvider.SelectedIndex = 1
        End If

        ' The order of these items must match the BillTo enum, since SelectedIndex is set from
        ' BillTo values and the queries compare the item text.
        With CmBillTo
            .Items.Add("Primary")
            .Items.Add("Secondary")
            .Items.Add("Tertiary")
            .Items.Add("Independent")
        End With

        If Main.LC_CMS1500 Then CmType.Items.Add("CMS-1500")
        If Main.LC_UB04 Then CmType.Items.Add("UB-04")
        ' BillTo.PRIMARY is 0, so this simply selects the first form type that was added,
        ' whichever of the two license flags allowed in.
        CmType.SelectedIndex = BillTo.PRIMARY

        RbBill.Checked = True
        CmBillTo.SelectedIndex = BillTo.PRIMARY
        ChIs5010Struct.Checked = True 'set 5010 as default

        ' GridInit must run before ApplyModernLayout, because the layout positions GridClaims and
        ' then calls UpdateResultsShell, which reads the grid's DataSource.
        GridInit()
        BuildModernShell()
        ApplyModernLayout()
    End Sub

    ''' <summary>
    ''' Builds the extra controls (header bar, search box, SFTP buttons and the results labels) and
    ''' restyles the designer controls. The early return makes a second call do nothing, so controls
    ''' are never added twice.
    ''' </summary>
    Private Sub BuildModernShell()
        If PnHeader IsNot Nothing Then
            Return
        End If

        Me.BackColor = Color.FromArgb(232, 240, 251)

        PnHeader = New System.Windows.Forms.Panel()
        PnHeader.BackColor = Color.FromArgb(38, 101, 176)
        Me.Controls.Add(PnHeader)
        ' SetChildIndex 0 moves each new control to the front of the z-order, so controls added
        ' here are not hidden behind the designer-placed group boxes.
        Me.Controls.SetChildIndex(PnHeader, 0)

        LbHeaderTitle = New System.Windows.Forms.Label()
        LbHeaderTitle.AutoSize = True
        LbHeaderTitle.Parent = PnHeader
        LbHeaderTitle.BackColor = Color.Transparent
        LbHeaderTitle.ForeColor = Color.White
        LbHeaderTitle.Font = New Font("Segoe UI", 14, FontStyle.Bold)
        ' The title is copied once, so Me.Text has to be final before this point; FormNew sets it
        ' first.
        LbHeaderTitle.Text = Me.Text
        PnHeader.Controls.Add(LbHeaderTitle)

        BtHeaderClose = New System.Windows.Forms.Button()
        BtHeaderClose.FlatStyle = FlatStyle.Flat
        BtHeaderClose.FlatAppearance.BorderSize = 0
        BtHeaderClose.BackColor = Color.FromArgb(71, 129, 198)
        BtHeaderClose.ForeColor = Color.White
        BtHeaderClose.Font = New Font("Segoe UI", 11, FontStyle.Regular)
        BtHeaderClose.Text = "x"
        PnHeader.Controls.Add(BtHeaderClose)

        TxSearchClaims = New System.Windows.Forms.TextBox()
        TxSearchClaims.BorderStyle = BorderStyle.FixedSingle
        TxSearchClaims.Font = New Font("Segoe UI", 10, FontStyle.Regular)
        TxSearchClaims.ForeColor = Color.FromArgb(150, 170, 200)
        ' Assigning the placeholder raises TextChanged, but the handler returns because the grid
        ' has no DataSource yet.
        TxSearchClaims.Text = "Search claims..."
        Me.Controls.Add(TxSearchClaims)
        Me.Controls.SetChildIndex(TxSearchClaims, 0)

        BtSftpResponses = New System.Windows.Forms.Button()
        BtSftpResponses.Text = "Check Responses"
        ' Both SFTP buttons start hidden. UpdateSftpButtons shows and enables them only for
        ' electronic billing.
        BtSftpResponses.Visible = False
        Me.Controls.Add(BtSftpResponses)
        Me.Controls.SetChildIndex(BtSftpResponses, 0)

        BtImportResponseFile = New System.Windows.Forms.Button()
        BtImportResponseFile.Text = "Import Response File"
        BtImportResponseFile.Visible = False
        Me.Controls.Add(BtImportResponseFile)
        Me.Controls.SetChildIndex(BtImportResponseFile, 0)

        LbResultsTitle = New System.Windows.Forms.Label()
        LbResultsTitle.AutoSize = True
        LbResultsTitle.BackColor = Color.Transparent
        LbResultsTitle.ForeColor = Color.FromArgb(90, 122, 170)
        LbResultsTitle.Font = New Font("Segoe UI", 8.5, FontStyle.Bold)
        LbResultsTitle.Text = "CLAIMS RESULTS"
        Me.Controls.Add(LbResultsTitle)
        Me.Controls.SetChildIndex(LbResultsTitle, 0)

        LbResultsHint = New System.Windows.Forms.Label()
        LbResultsHint.AutoSize = False
        LbResultsHint.TextAlign = ContentAlignment.MiddleCenter
        LbResultsHint.BackColor = Color.White
        LbResultsHint.ForeColor = Color.FromArgb(178, 196, 224)
        LbResultsHint.Font = New Font("Segoe UI", 11, FontStyle.Regular)
        LbResultsHint.Text = "Set your criteria above and click Search to load claims"
        Me.Controls.Add(LbResultsHint)
        Me.Controls.SetChildIndex(LbResultsHint, 0)

        GroupBox1.BackColor = Color.White
        GroupBox3.BackColor = Color.White
        GroupBox1.ForeColor = Color.FromArgb(90, 122, 170)
        GroupBox3.ForeColor = Color.FromArgb(90, 122, 170)
        GroupBox1.Font = New Font("Segoe UI", 8.5, FontStyle.Bold)
        GroupBox3.Font = New Font("Segoe UI", 8.5, FontStyle.Bold)
        BsLabel1.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BsLabel3.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BsLabel4.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        LbMedicare.Font = New Font("Segoe UI", 8.25, FontStyle.Bold)
        BsLabel1.BackColor = Color.Transparent
        BsLabel3.BackColor = Color.Transparent
        BsLabel4.BackColor = Color.Transparent
        LbMedicare.BackColor = Color.Transparent
        BsLabel1.ForeColor = Color.FromArgb(90, 122, 170)
        BsLabel3.ForeColor = Color.FromArgb(90, 122, 170)
        BsLabel4.ForeColor = Color.FromArgb(90, 122, 170)
        LbMedicare.ForeColor = Color.FromArgb(90, 122, 170)
        ' The status strip is hidden, but UpdateStatus keeps writing to LbStatus, so the status
        ' text still changes while the strip is out of view.
        StatusStrip1.Visible = False
        BtPrint.Text = "Print Claims"

        StyleActionButton(BtPrint, isAccent:=False, isBlue:=False)
        StyleActionButton(BtElectronic, isAccent:=False, isBlue:=False)
        StyleActionButton(BtCheckAll, isAccent:=True, isBlue:=False)
        StyleActionButton(BtSearch, isAccent:=False, isBlue:=True)
        StyleActionButton(BtClose, isAccent:=False, isBlue:=True)
        StyleActionButton(BtSftpResponses, isAccent:=False, isBlue:=False)
        StyleActionButton(BtImportResponseFile, isAccent:=False, isBlue:=False)
    End Sub

    ''' <summary>
    ''' isAccent takes priority over isBlue. For example, (True, True) gives green with white text,
    ''' (False, True) gives blue with white text, and (False, False) gives white with dark blue
    ''' text.
    ''' </summary>
    Private Sub StyleActionButton(ByVal bt As Control, ByVal isAccent As Boolean, ByVal isBlue As Boolean)
        bt.Font = New Font("Segoe UI", 10, FontStyle.Bold)
        bt.BackColor = If(isAccent, Color.FromArgb(33, 181, 96), If(isBlue, Color.FromArgb(38, 101, 176), Color.White))
        bt.ForeColor = If(isAccent OrElse isBlue, Color.White, Color.FromArgb(44, 79, 130))
    End Sub

    ''' <summary>
    ''' Lays out every control from ClientSize and runs again on each Resize and once more after the
    ''' form is Shown. Positions chain off one another, such as BtSearch from TxSearchClaims and the
    ''' grid from LbResultsTitle, so the order of these steps matters.
    ''' </summary>
    Private Sub ApplyModernLayout()
        If PnHeader Is Nothing Then
            Return
        End If

        Dim outerMargin As Integer = 12
        Dim gutter As Integer = 10
        Dim headerHeight As Integer = 56
        Dim contentTop As Integer = headerHeight + 12
        ' The two group boxes share the width left after two outer margins and one gutter. CInt
        ' rounds half to even, so a width of 801 gives (801-34)/2 = 383.5, rounded to 384.
        ' operationWidth is then 801-24-384-10 = 383, which takes up the rounding so the boxes and
        ' margins fill the width exactly.
        Dim criteriaWidth As Integer = CInt((Me.ClientSize.Width - (outerMargin * 2) - gutter) / 2)
        Dim operationWidth As Integer = Me.ClientSize.Width - (outerMargin * 2) - criteriaWidth - gutter
        Dim criteriaHeight As Integer = 168
        ' The footer row sits 42 pixels above the bottom, so at the paper height of 680 the
        ' buttons start at y 638.
        Dim footerY As Integer = Me.ClientSize.Height - 42

        PnHeader.SetBounds(0, 0, Me.ClientSize.Width, headerHeight)
        LbHeaderTitle.Location = New Point(18, 15)
        ' The close button is placed from PnHeader.Width, which SetBounds has just updated, so it
        ' follows the right edge on every resize.
        BtHeaderClose.SetBounds(PnHeader.Width - 42, 12, 28, 28)

        GroupBox1.SetBounds(outerMargin, contentTop, criteriaWidth, criteriaHeight)
        GroupBox3.SetBounds(GroupBox1.Right + gutter, contentTop, operationWidth, criteriaHeight)

        BsLabel1.Text = "BILL TO"
        BsLabel3.Text = "TYPE"
        BsLabel4.Text = "RENDERING PROVIDER"
        LbMedicare.Text = "CLEARINGHOUSE"

        BsLabel1.Location = New Point(18, 31)
        BsLabel4.Location = New Point(195, 31)
        BsLabel3.Location = New Point(18, 81)
        LbMedicare.Location = New Point(195, 81)
        CmBillTo.SetBounds(18, 52, 165, 28)
        ' The provider and clearinghouse combos stretch to the group box's inner width minus 213:
        ' a 195 left offset plus an 18 right margin.
        CmProvider.SetBounds(195, 52, GroupBox1.ClientSize.Width - 213, 28)
        CmType.SetBounds(18, 102, 165, 28)
        If CmMedicare.Visible Then
            CmMedicare.SetBounds(195, 102, GroupBox1.ClientSize.Width - 213, 28)
        End If

        RbReporcess.Location = New Point(18, 46)
        RbBill.Location = New Point(18, 73)
        RbClosed.Location = New Point(18, 100)
        ChRecordTransaction.Location = New Point(124, 46)
        ChDebug.Location = New Point(124, 73)
        ChNewANSIStructure.Location = New Point(124, 100)
        ChIs5010Struct.Location = New Point(124, 127)

        ' The search box is anchored 320 pixels from the right edge and 10 pixels below the
        ' criteria boxes. At a width of 800 it spans x 480 to 690, and BtSearch then fills x 698
        ' to 796.
        TxSearchClaims.SetBounds(Me.ClientSize.Width - 320, GroupBox1.Bottom + 10, 210, 30)
        BtSearch.SetBounds(TxSearchClaims.Right + 8, TxSearchClaims.Top, 98, 30)

        ' GridClaims.Left is read before the grid is moved below, so the first pass uses the
        ' designer position; from the next pass onward the left edge is the 12 pixel margin.
        LbResultsTitle.Location = New Point(GridClaims.Left + 2, TxSearchClaims.Bottom + 8)
        ' The grid starts 6 pixels below the results title and its height is chosen so it ends 8
        ' pixels above footerY. For example, if the title ends at y 270 and footerY is 638, the
        ' top is 276, the height is 354 and the bottom is 630.
        GridClaims.SetBounds(outerMargin, LbResultsTitle.Bottom + 6, Me.ClientSize.Width - (outerMargin * 2), footerY - LbResultsTitle.Bottom - 14)
        LbResultsHint.SetBounds(GridClaims.Left + 80, GridClaims.Top + 120, GridClaims.Width - 160, 36)

        BtPrint.SetBounds(outerMargin, footerY, 124, 30)
        BtElectronic.SetBounds(BtPrint.Right + 8, footerY, 116, 30)
        ' The footer buttons are chained left to right with 8 pixel gaps. BtCheckAll goes after
        ' whichever SFTP buttons exist, and BtClose is right-aligned to the grid.
        If BtSftpResponses IsNot Nothing Then
            BtSftpResponses.SetBounds(BtElectronic.Right + 8, footerY, 126, 30)
            If BtImportResponseFile IsNot Nothing Then
                BtImportResponseFile.SetBounds(BtSftpResponses.Right + 8, footerY, 142, 30)
                BtCheckAll.SetBounds(BtImportResponseFile.Right + 8, footerY, 108, 30)
            Else
                BtCheckAll.SetBounds(BtSftpResponses.Right + 8, footerY, 108, 30)
            End If
        Else
            BtCheckAll.SetBounds(BtElectronic.Right + 8, footerY, 108, 30)
        End If
        BtClose.SetBounds(GridClaims.Right - 92, footerY, 92, 30)

        ' BringToFront runs after positioning so these controls stay above the grid where they
        ' overlap it, especially the hint label drawn inside the grid area.
        LbResultsTitle.BringToFront()
        TxSearchClaims.BringToFront()
        BtSearch.BringToFront()
        If BtSftpResponses IsNot Nothing Then
            BtSftpResponses.BringToFront()
        End If
        If BtImportResponseFile IsNot Nothing Then
            BtImportResponseFile.BringToFront()
        End If
        LbResultsHint.BringToFront()

        ' The layout pass also refreshes the empty-results hint and the SFTP button state, so any
        ' resize brings both back in line with the current data and bill type.
        UpdateResultsShell()
        UpdateSftpButtons()
    End Sub

    ''' <summary>
    ''' Shows the centred hint whenever the grid is not bound to a DataView or the view has no
    ''' visible rows. DataView.Count respects RowFilter, so a search that matches nothing also
    ''' brings the hint back.
    ''' </summary>
    Private Sub UpdateResultsShell()
        Dim dvData As DataView = Nothing

        If GridClaims Is Nothing OrElse LbResultsHint Is Nothing Then
            Return
        End If

        If GridClaims.DataSource IsNot Nothing AndAlso TypeOf GridClaims.DataSource Is DataView Then
            dvData = CType(GridClaims.DataSource, DataView)
        End If

        LbResultsHint.Visible = (dvData Is Nothing OrElse dvData.Count = 0)
    End Sub

    ''' <summary>
    ''' Routes through BtClose so that closing from the header and from the footer share one
    ''' handler.
    ''' </summary>
    Private Sub BtHeaderClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtHeaderClose.Click
        BtClose.PerformClick()
    End Sub

    Private Sub FrBill_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ApplyModernLayout()
    End Sub

    ''' <summary>
    ''' Entering the box clears the placeholder and switches to the dark text colour. The
    ''' TextChanged this causes clears any row filter.
    ''' </summary>
    Private Sub TxSearchClaims_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxSearchClaims.Enter
        If TxSearchClaims.Text = "Search claims..." Then
            TxSearchClaims.Text = ""
            TxSearchClaims.ForeColor = Color.FromArgb(44, 79, 130)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box with only spaces puts the placeholder back in the pale colour. The resulting
    ''' TextChanged again maps to an empty search.
    ''' </summary>
    Private Sub TxSearchClaims_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxSearchClaims.Leave
        If TxSearchClaims.Text.Trim = "" Then
            TxSearchClaims.Text = "Search claims..."
            TxSearchClaims.ForeColor = Color.FromArgb(150, 170, 200)
        End If
    End Sub

    ''' <summary>
    ''' Filters the bound DataView on each keystroke by ORing a LIKE test over whichever of PAN,
    ''' LASTNAME, FIRSTNAME and _RENDPROV exist. For example, typing "smi" with all four columns
    ''' gives "Convert(PAN, 'System.String') LIKE '%smi%' OR LASTNAME LIKE '%smi%' OR FIRSTNAME LIKE
    ''' '%smi%' OR _RENDPROV LIKE '%smi%'".
    ''' </summary>
    Private Sub TxSearchClaims_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxSearchClaims.TextChanged
        Dim dvData As DataView
        Dim filterParts As New ArrayList
        Dim searchText As String

        If TxSearchClaims Is Nothing OrElse TxSearchClaims.Text = "Search claims..." Then
            searchText = ""
        Else
            ' The trimmed text goes through LikeFilterText before it is placed inside the quoted
            ' LIKE patterns below.
            searchText = LikeFilterText(TxSearchClaims.Text.Trim)
        End If

        If GridClaims Is Nothing OrElse GridClaims.DataSource Is Nothing OrElse Not (TypeOf GridClaims.DataSource Is DataView) Then
            Return
        End If

        dvData = CType(GridClaims.DataSource, DataView)

        ' An empty search, or the placeholder, removes the filter entirely instead of matching
        ' everything with '%%'.
        If searchText = "" Then
            dvData.RowFilter = ""
            UpdateResultsShell()
            Return
        End If

        If dvData.Table.Columns.Contains("PAN") Then
            ' Convert is needed because a DataColumn expression can apply LIKE only to strings,
            ' and the PAN column may not be a string column.
            filterParts.Add(String.Format("Convert(PAN, 'System.String') LIKE '%{0}%'", searchText))
        End If
        If dvData.Table.Columns.Contains("LASTNAME") Then
            filterParts.Add(String.Format("LASTNAME LIKE '%{0}%'", searchText))
        End If
        If dvData.Table.Columns.Contains("FIRSTNAME") Then
            filterParts.Add(String.Format("FIRSTNAME LIKE '%{0}%'", searchText))
        End If
        If dvData.Table.Columns.Contains("_RENDPROV") Then
            filterParts.Add(String.Format("_RENDPROV LIKE '%{0}%'", searchText))
        End If

        ' If none of the four columns exist, the view keeps whatever RowFilter it already had.
        If filterParts.Count > 0 Then
            dvData.RowFilter = Join(CType(filterParts.ToArray(GetType(String)), String()), " OR ")
        End If

        UpdateResultsShell()
    End Sub

    ''' <summary>
    ''' Both SFTP buttons are visible and enabled only when the form was opened for electronic
    ''' billing. The import button is handled only when the SFTP button exists, which matches the
    ''' order in which BuildModernShell creates them.
    ''' </summary>
    Private Sub UpdateSftpButtons()
        If BtSftpResponses IsNot Nothing Then
            BtSftpResponses.Visible = (billType = BillTypeEnum.ELECTRONIC)
            BtSftpResponses.Enabled = BtSftpResponses.Visible
            If BtImportResponseFile IsNot Nothing Then
                BtImportResponseFile.Visible = (billType = BillTypeEnum.ELECTRONIC)
                BtImportResponseFile.Enabled = BtImportResponseFile.Visible
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the clearinghouse row for the current CmMedicare choice, or Nothing for paper
    ''' billing, for no selection at index 0 or below, and for any exception during the lookup. The
    ''' SFTP upload and download paths both depend on this Nothing to skip their work.
    ''' </summary>
    Private Function GetSelectedClearinghouseRow() As DataRow
        Try
            If billType <> BillTypeEnum.ELECTRONIC OrElse CmMedicare Is Nothing OrElse CmMedicare.SelectedIndex <= 0 Then
                Return Nothing
            End If
            Return Main.DM.Medicare.GetRowById(CmMedicare.Value)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Selects the clearinghouse saved in SYSINFO if it is still in the list. Otherwise it falls
    ''' back to the single-entry rule. The flag set around this block keeps
    ''' CmMedicare_SelectedIndexChanged from saving the value being restored, and Finally clears the
    ''' flag even if the lookup throws.
    ''' </summary>
    Private Sub RestoreLastClearinghouseSelection()
        Dim lastClearinghouseId As Integer

        IsRestoringClearinghouseSelection = True
        Try
            lastClearinghouseId = GetLastClearinghouseId()
            ' A saved ID of 0, meaning none was saved or it could not be read, or an ID no longer
            ' in the combo, is ignored in favour of the two-item rule.
            If lastClearinghouseId > 0 AndAlso CmMedicare.GetIndexById(lastClearinghouseId) >= 0 Then
                CmMedicare.Value = lastClearinghouseId
            ElseIf CmMedicare.Items.Count = 2 Then
                CmMedicare.SelectedIndex = 1
            End If
        Finally
            IsRestoringClearinghouseSelection = False
        End Try

        UpdateSftpButtons()
    End Sub

    ''' <summary>
    ''' Reads the saved clearinghouse ID from the first SYSINFO row. It returns 0 when the column
    ''' cannot be created, the table is empty, the value is NULL or not an integer, or any query
    ''' fails, so 0 always means no saved choice.
    ''' </summary>
    Private Function GetLastClearinghouseId() As Integer
        Dim dvSettings As DataView = Nothing
        Dim lastClearinghouseId As Integer

        Try
            ' The column is created on demand before it is read, so older databases without it do
            ' not fail the SELECT.
            EnsureLastClearinghouseField()
            dvSettings = Main.DM.GetData("SELECT LASTCLRHOUSEID FROM SYSINFO LIMIT 1")

            Try
                If dvSettings IsNot Nothing AndAlso dvSettings.Count > 0 AndAlso Not IsDBNull(dvSettings(0)(LastClearinghouseFieldName)) Then
                    ' The value goes through CStr and TryParse rather than a direct cast, so a
                    ' non-numeric value gives 0 instead of an exception.
                    If Integer.TryParse(CStr(dvSettings(0)(LastClearinghouseFieldName)), lastClearinghouseId) Then
                        Return lastClearinghouseId
                    End If
                End If
            Finally
                If dvSettings IsNot Nothing Then dvSettings.Dispose()
            End Try
        Catch ex As Exception
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Saves the chosen clearinghouse ID only for electronic billing with a real selection (Value
    ''' above 0), and never while a restore is in progress. The UPDATE has no WHERE clause, so every
    ''' SYSINFO row gets the value; the reader takes the first row. Failures are swallowed, so a
    ''' selection change never raises an error.
    ''' </summary>
    Private Sub SaveLastClearinghouseSelection()
        If IsRestoringClearinghouseSelection OrElse billType <> BillTypeEnum.ELECTRONIC OrElse CmMedicare Is Nothing OrElse CmMedicare.Value <= 0 Then
            Return
        End If

        Try
            EnsureLastClearinghouseField()
            Main.DM.Execute("UPDATE SYSINFO SET " & LastClearinghouseFieldName & " = " & CmMedicare.Value.ToString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks for the saved-clearinghouse column with a SHOW COLUMNS … LIKE query and adds it as a
    ''' nullable INT when the result is empty. A missing or empty result both count as absent, and
    ''' any error is swallowed, so callers go on and let their own queries fail quietly.
    ''' </summary>
    Private Sub EnsureLastClearinghouseField()
        Dim dvColumns As DataView = Nothing
        Dim needsColumn As Boolean

        Try
            dvColumns = Main.DM.GetData("SHOW COLUMNS FROM SYSINFO LIKE '" & LastClearinghouseFieldName & "'")
            needsColumn = (dvColumns Is Nothing OrElse dvColumns.Count = 0)
            If dvColumns IsNot Nothing Then dvColumns.Dispose()

            If needsColumn Then
                Main.DM.Execute("ALTER TABLE SYSINFO ADD COLUMN " & LastClearinghouseFieldName & " INT NULL")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SFTP client from the clearinghouse row. Missing or NULL columns become empty
    ''' strings through GetRowString, and the port falls back to 22 through GetSftpPort.
    ''' </summary>
    Private Function CreateClearinghouseSftpClient(ByVal rwClearinghouse As DataRow) As ClearinghouseSftpClient
        Return New ClearinghouseSftpClient(
            GetRowString(rwClearinghouse, "FTPHOST"),
            GetSftpPort(GetRowString(rwClearinghouse, "FTPPORT")),
            GetRowString(rwClearinghouse, "FTPUSERNAME"),
            GetRowString(rwClearinghouse, "FTPPASSWORD"))
    End Function

    ''' <summary>
    ''' Accepts only a positive integer. For example, "2222" gives 2222, while "", "0", "-5" and
    ''' "abc" all give 22. GetRowString never returns Nothing, so the Trim call here is always
    ''' valid.
    ''' </summary>
    Private Function GetSftpPort(ByVal portText As String) As Integer
        Dim port As Integer
        If Integer.TryParse(portText.Trim(), port) AndAlso port > 0 Then Return port
        Return 22
    End Function

    ''' <summary>
    ''' Returns "" for a missing row, a missing column or a NULL value. Otherwise it returns the
    ''' value converted with CStr and trimmed, so callers can test .Trim.Length without null checks.
    ''' </summary>
    Private Function GetRowString(ByVal rw As DataRow, ByVal columnName As String) As String
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(columnName) OrElse IsDBNull(rw(columnName)) Then Return ""
        Return CStr(rw(columnName)).Trim()
    End Function

    ''' <summary>
    ''' Returns False for a missing row, column or NULL value. Otherwise CBool converts the stored
    ''' value, so a numeric 1 reads as True and 0 as False.
    ''' </summary>
    Private Function GetRowBoolean(ByVal rw As DataRow, ByVal columnName As String) As Boolean
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(columnName) OrElse IsDBNull(rw(columnName)) Then Return False
        Return CBool(rw(columnName))
    End Function

    ''' <summary>
    ''' Shows a modal summary dialog with an optional details pane holding the log lines and an
    ''' optional button that opens a folder. The controls are local and are captured by the lambdas
    ''' below, and the form is disposed as soon as ShowDialog returns.
    ''' </summary>
    Private Sub ShowSftpSummary(ByVal title As String, ByVal summaryText As String, ByVal logLines As List(Of String), Optional ByVal openFolderPath As String = "")
        Dim frSummary As New Form()
        Dim lbSummary As New Label()
        Dim btShowDetails As New Button()
        Dim btOpenFolder As New Button()
        Dim btCloseSummary As New Button()
        Dim tbDetails As New TextBox()

        frSummary.Text = title
        frSummary.StartPosition = FormStartPosition.CenterParent
        frSummary.FormBorderStyle = FormBorderStyle.FixedDialog
        frSummary.MinimizeBox = False
        frSummary.MaximizeBox = False
        frSummary.ClientSize = New Size(560, 360)

        lbSummary.SetBounds(16, 16, 528, 260)
        lbSummary.Text = summaryText
        lbSummary.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        lbSummary.TextAlign = ContentAlignment.TopLeft

        btShowDetails.SetBounds(220, 318, 100, 28)
        btShowDetails.Text = "View Details"
        ' View Details appears only when there is at least one log line. When the button is
        ' hidden, the details box cannot be revealed.
        btShowDetails.Visible = (logLines IsNot Nothing AndAlso logLines.Count > 0)
        ' Toggling the details grows the dialog from 360 to 520 pixels high and moves all three
        ' buttons down by the same 160 pixels, from y 318 to 478. That makes room for the 170
        ' pixel text box, which starts at y 286.
        AddHandler btShowDetails.Click, Sub()
                                            If tbDetails.Visible Then
                                                tbDetails.Visible = False
                                                btShowDetails.Text = "View Details"
                                                frSummary.ClientSize = New Size(560, 360)
                                                btShowDetails.Location = New Point(220, 318)
                                                btOpenFolder.Location = New Point(332, 318)
                                                btCloseSummary.Location = New Point(444, 318)
                                            Else
                                                tbDetails.Visible = True
                                                btShowDetails.Text = "Hide Details"
                                                frSummary.ClientSize = New Size(560, 520)
                                                btShowDetails.Location = New Point(220, 478)
                                                btOpenFolder.Location = New Point(332, 478)
                                                btCloseSummary.Location = New Point(444, 478)
                                            End If
                                        End Sub

        btOpenFolder.SetBounds(332, 318, 100, 28)
        btOpenFolder.Text = "Open Folder"
        ' The folder button appears only when a non-blank path is passed. The download and import
        ' flows pass the local responses folder, while the upload summary passes none.
        btOpenFolder.Visible = (openFolderPath.Trim.Length > 0)
        AddHandler btOpenFolder.Click, Sub()
                                           Try
                                               ' The folder is created if missing so explorer.exe
                                               ' can open it.
                                               If Not System.IO.Directory.Exists(openFolderPath) Then
                                                   System.IO.Directory.CreateDirectory(openFolderPath)
                                               End If
                                               ' The path is wrapped in double quotes so that a
                                               ' folder name with spaces reaches explorer.exe as
                                               ' one argument.
                                               Process.Start("explorer.exe", """" & openFolderPath & """")
                                           Catch ex As Exception
                                               MsgBox("Unable to open responses folder: " & ex.Message, MsgBoxStyle.Exclamation, title)
                                           End Try
                                       End Sub

        btCloseSummary.SetBounds(444, 318, 100, 28)
        btCloseSummary.Text = "Close"
        ' Setting DialogResult on the button makes a click end ShowDialog without a separate
        ' handler. AcceptButton below does the same for the Enter key.
        btCloseSummary.DialogResult = DialogResult.OK

        tbDetails.SetBounds(16, 286, 528, 170)
        tbDetails.Multiline = True
        tbDetails.ScrollBars = ScrollBars.Vertical
        tbDetails.ReadOnly = True
        tbDetails.Font = New Font("Consolas", 8.5, FontStyle.Regular)
        tbDetails.Text = If(logLines Is Nothing, "", String.Join(Environment.NewLine, logLines.ToArray()))
        tbDetails.Visible = False

        frSummary.Controls.Add(lbSummary)
        frSummary.Controls.Add(tbDetails)
        frSummary.Controls.Add(btShowDetails)
        frSummary.Controls.Add(btOpenFolder)
        frSummary.Controls.Add(btCloseSummary)
        frSummary.AcceptButton = btCloseSummary
        frSummary.ShowDialog(Me)
        frSummary.Dispose()
    End Sub

    ''' <summary>
    ''' Shows a modeless, uncloseable progress window and returns it. The caller must Close and
    ''' Dispose it, which BtSftpResponses_Click does in its Finally block.
    ''' </summary>
    Private Function ShowSftpWorking(ByVal localFolder As String) As Form
        Dim frWorking As New Form()
        Dim lbTitle As New Label()
        Dim lbDetails As New Label()
        Dim pbWorking As New ProgressBar()

        frWorking.Text = "Checking Responses"
        frWorking.StartPosition = FormStartPosition.CenterParent
        frWorking.FormBorderStyle = FormBorderStyle.FixedDialog
        frWorking.MinimizeBox = False
        frWorking.MaximizeBox = False
        ' With no control box, the user cannot close this window while the transfer runs on the UI
        ' thread.
        frWorking.ControlBox = False
        frWorking.ClientSize = New Size(430, 145)

        lbTitle.SetBounds(16, 16, 398, 22)
        lbTitle.Text = "Working..."
        lbTitle.Font = New Font("Segoe UI", 10, FontStyle.Bold)
        lbTitle.ForeColor = Color.FromArgb(40, 70, 110)

        lbDetails.SetBounds(16, 46, 398, 46)
        lbDetails.Text = "Checking the clearinghouse response folder. Existing files are skipped." & Environment.NewLine & "Saving new files to: " & localFolder
        lbDetails.Font = New Font("Segoe UI", 8.5, FontStyle.Regular)
        lbDetails.ForeColor = Color.FromArgb(70, 82, 100)

        pbWorking.SetBounds(16, 104, 398, 18)
        pbWorking.Style = ProgressBarStyle.Marquee
        pbWorking.MarqueeAnimationSpeed = 35

        frWorking.Controls.Add(lbTitle)
        frWorking.Controls.Add(lbDetails)
        frWorking.Controls.Add(pbWorking)
        frWorking.Show(Me)
        ' The download that follows blocks the UI thread, so Refresh and DoEvents are needed here
        ' to paint the window before the work starts.
        frWorking.Refresh()
        Application.DoEvents()

        Return frWorking
    End Function

    ''' <summary>
    ''' Counts upload successes, skips and failures from the log. The destination shown is the
    ''' configured folder, or "inbound" when it is blank, with trailing slashes removed. The
    ''' fallback message is appended only when at least one upload failure line was counted.
    ''' </summary>
    Private Function BuildUploadSummary(ByVal logLines As List(Of String), ByVal destinationFolder As String, ByVal fallbackMessage As String) As String
        Dim uploadedCount = CountSftpLog(logLines, "upload", "success")
        Dim skippedCount = CountSftpLog(logLines, "upload", "skip")
        Dim failedCount = CountSftpLog(logLines, "upload", "fail")
        Dim summary = "837 Upload Summary" & Environment.NewLine & Environment.NewLine &
            "Files uploaded: " & uploadedCount.ToString() & Environment.NewLine &
            "Skipped: " & skippedCount.ToString() & Environment.NewLine &
            "Failed: " & failedCount.ToString() & Environment.NewLine &
            "Destination folder: " & NormalizeSftpFolder(destinationFolder, "inbound")
        If failedCount > 0 AndAlso fallbackMessage.Trim.Length > 0 Then
            summary &= Environment.NewLine & Environment.NewLine & fallbackMessage
        End If
        Return summary
    End Function

    ''' <summary>
    ''' Builds the response summary from three sources: download counts taken from the log,
    ''' accepted, rejected and unknown counts found by scanning the files downloaded in this run,
    ''' and, when an import ran, the importer's totals. The fallback message is appended only when
    ''' the log holds a download failure line.
    ''' </summary>
    Private Function BuildDownloadSummary(ByVal logLines As List(Of String), ByVal remoteDownloadFolder As String, ByVal localResponsesFolder As String, ByVal downloadedFiles As List(Of String), ByVal fallbackMessage As String, Optional ByVal importResult As ClaimResponseImportResult = Nothing) As String
        Dim downloadedCount = CountSftpLog(logLines, "download", "success")
        Dim existingCount = CountSftpLog(logLines, "download", "skip")
        Dim failedCount = CountSftpLog(logLines, "download", "fail")
        Dim accepted As Integer = 0
        Dim rejected As Integer = 0
        Dim unknown As Integer = 0
        Dim importSummary = ""

        SummarizeResponseStatuses(downloadedFiles, accepted, rejected, unknown)

        If importResult IsNot Nothing Then
            importSummary = Environment.NewLine & Environment.NewLine &
                "277 payer responses imported: " & importResult.FilesImported.ToString() & Environment.NewLine &
                "Rejected claims stored: " & importResult.RejectedClaims.ToString() & Environment.NewLine &
                "Duplicate response files skipped: " & importResult.DuplicateFilesSkipped.ToString() & Environment.NewLine &
                "Unmatched rejected claims: " & importResult.UnmatchedClaims.ToString()
        End If

        Dim summary = "SFTP Response Summary" & Environment.NewLine & Environment.NewLine &
            "New files downloaded: " & downloadedCount.ToString() & Environment.NewLine &
            "Existing files skipped: " & existingCount.ToString() & Environment.NewLine &
            "Failed downloads: " & failedCount.ToString() & Environment.NewLine &
            "Remote download folder: " & remoteDownloadFolder & Environment.NewLine &
            "Saved to: " & localResponsesFolder & Environment.NewLine & Environment.NewLine &
            "Accepted: " & accepted.ToString() & Environment.NewLine &
            "Rejected: " & rejected.ToString() & Environment.NewLine &
            "Unknown: " & unknown.ToString() & importSummary
        If failedCount > 0 AndAlso fallbackMessage.Trim.Length > 0 Then
            summary &= Environment.NewLine & Environment.NewLine & fallbackMessage
        End If
        Return summary
    End Function

    ''' <summary>
    ''' Counts log lines whose second and third pipe-separated fields match the action and result,
    ''' ignoring surrounding spaces and letter case. For example, "x|Upload|SUCCESS|a.txt" counts
    ''' for ("upload", "success"). Lines with fewer than three fields never count, and a Nothing
    ''' list gives 0.
    ''' </summary>
    Private Function CountSftpLog(ByVal logLines As List(Of String), ByVal action As String, ByVal result As String) As Integer
        Dim count As Integer = 0
        If logLines Is Nothing Then Return 0

        For Each logLine In logLines
            Dim parts = logLine.Split("|"c)
            If parts.Length >= 3 AndAlso parts(1).Trim.Equals(action, StringComparison.OrdinalIgnoreCase) AndAlso parts(2).Trim.Equals(result, StringComparison.OrdinalIgnoreCase) Then
                count += 1
            End If
        Next

        Return count
    End Function

    ''' <summary>
    ''' Treats Nothing or blank input as the default folder, then strips trailing slashes. For
    ''' example, "/out/" gives "/out" and "" gives "inbound"; a lone "/" comes back as "".
    ''' </summary>
    Private Function NormalizeSftpFolder(ByVal folder As String, ByVal defaultFolder As String) As String
        Dim normalized = If(folder, "").Trim()
        If normalized.Length = 0 Then
            normalized = defaultFolder
        End If
        Return normalized.TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' Adds to the counters passed ByRef and never resets them, so the caller must start them at
    ''' zero. A Nothing or empty list leaves them unchanged. Any status other than Accepted or
    ''' Rejected counts as unknown.
    ''' </summary>
    Private Sub SummarizeResponseStatuses(ByVal downloadedFiles As List(Of String), ByRef accepted As Integer, ByRef rejected As Integer, ByRef unknown As Integer)
        If downloadedFiles Is Nothing OrElse downloadedFiles.Count = 0 Then Return

        For Each path In downloadedFiles
            Dim status = DetectResponseStatus(path)
            Select Case status
                Case "Accepted"
                    accepted += 1
                Case "Rejected"
                    rejected += 1
                Case Else
                    unknown += 1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Classifies a response file by searching its upper-cased text for IK5 or AK5 status markers.
    ''' Rejection markers are checked first, so a file holding both an accepted and a rejected
    ''' marker counts as Rejected. Missing files, read errors and files with neither marker give
    ''' Unknown.
    ''' </summary>
    Private Function DetectResponseStatus(ByVal filePath As String) As String
        Try
            If Not System.IO.File.Exists(filePath) Then Return "Unknown"
            Dim fileText = System.IO.File.ReadAllText(filePath).ToUpper()
            If fileText.Contains("IK5*R") OrElse fileText.Contains("IK5*E") OrElse fileText.Contains("AK5*R") OrElse fileText.Contains("AK5*E") OrElse fileText.Contains("IK5*P") OrElse fileText.Contains("AK5*P") Then
                Return "Rejected"
            End If
            If fileText.Contains("IK5*A") OrElse fileText.Contains("AK5*A") Then
                Return "Accepted"
            End If
        Catch ex As Exception
        End Try

        Return "Unknown"
    End Function

    ''' <summary>
    ''' Merges the files downloaded in this run, which keep their order and come first, with every
    ''' .txt file already in the local folder, skipping blank paths and exact duplicates. A
    ''' directory read error is swallowed, so the downloaded files are still returned.
    ''' </summary>
    Private Function GetResponseImportCandidates(ByVal localFolder As String, ByVal downloadedFiles As List(Of String)) As List(Of String)
        Dim candidates As New List(Of String)

        If downloadedFiles IsNot Nothing Then
            For Each filePath In downloadedFiles
                If filePath.Trim.Length > 0 AndAlso Not candidates.Contains(filePath) Then
                    candidates.Add(filePath)
                End If
            Next
        End If

        Try
            If System.IO.Directory.Exists(localFolder) Then
                For Each filePath In System.IO.Directory.GetFiles(localFolder, "*.txt")
                    If Not candidates.Contains(filePath) Then
                        candidates.Add(filePath)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        Return candidates
    End Function

    ''' <summary>
    ''' Runs after a successful export. It uploads the new file only when a clearinghouse with
    ''' ISFTPACTIVE is selected and the sample-practice guard allows outbound traffic, then lists
    ''' the remote inbound folder into the log and shows a summary either way. All errors end up in
    ''' the summary, never as exceptions to BtElectronic_Click.
    ''' </summary>
    Private Sub AutoUpload837IfActive(ByVal exportedFilePath As String)
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse upload") Then Return
        Dim logLines As New List(Of String)
        Dim errorMessage = ""

        Dim rwClearinghouse = GetSelectedClearinghouseRow()
        If rwClearinghouse Is Nothing OrElse Not GetRowBoolean(rwClearinghouse, "ISFTPACTIVE") Then Return
        Try
            Dim sftpClient = CreateClearinghouseSftpClient(rwClearinghouse)
            Dim inboundFolder = GetRowString(rwClearinghouse, "FTPSENDTOFOLDER")
            Dim uploaded = sftpClient.Upload837(exportedFilePath, inboundFolder, errorMessage, logLines)
            Dim inboundFiles As List(Of String) = Nothing
            Dim listError = ""
            ' The inbound listing is logged with the action "list inbound", so it appears under
            ' View Details but does not change the upload counts in the summary.
            If sftpClient.ListInbound(inboundFolder, inboundFiles, listError, logLines) AndAlso inboundFiles IsNot Nothing Then
                For Each inboundPath In inboundFiles
                    ClearinghouseSftpClient.AddLog(logLines, "list inbound", "success", System.IO.Path.GetFileName(inboundPath), inboundPath)
                Next
            End If
            If uploaded Then
                ShowSftpSummary("SFTP Upload", BuildUploadSummary(logLines, inboundFolder, ""), logLines)
            Else
                ShowSftpSummary("SFTP Upload", BuildUploadSummary(logLines, inboundFolder, "File saved. Upload failed: " & errorMessage), logLines)
            End If
        Catch ex As Exception
            ' An exception before or during upload is recorded as an upload failure, so the
            ' summary's failure count and fallback message show it.
            errorMessage = ex.Message
            ClearinghouseSftpClient.AddLog(logLines, "upload", "fail", System.IO.Path.GetFileName(exportedFilePath), errorMessage)
            ShowSftpSummary("SFTP Upload", BuildUploadSummary(logLines, GetRowString(rwClearinghouse, "FTPSENDTOFOLDER"), "File saved. Upload failed: " & errorMessage), logLines)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads response files when SFTP is active for the selected clearinghouse, then imports
    ''' every candidate file in the local folder and shows a summary. When SFTP is off, only files
    ''' already on disk are imported. The summary is shown after Finally, so the progress window is
    ''' gone before the modal dialog opens.
    ''' </summary>
    Private Sub BtSftpResponses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSftpResponses.Click
        If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse response download") Then Return
        Dim rwClearinghouse = GetSelectedClearinghouseRow()
        Dim logLines As New List(Of String)
        Dim errorMessage = ""
        Dim localResponsesFolder = GetLocalResponseDownloadFolder()
        Dim remoteDownloadFolder = ""
        Dim isActive = rwClearinghouse IsNot Nothing AndAlso GetRowBoolean(rwClearinghouse, "ISFTPACTIVE")
        Dim previousEnabled As Boolean = BtSftpResponses.Enabled
        Dim downloadedFiles As List(Of String) = Nothing
        Dim importResult As ClaimResponseImportResult = Nothing
        Dim checkingForm As Form = Nothing

        Try
            BtSftpResponses.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            UpdateStatus("Checking clearinghouse responses...")
            ' The local folder is created before the progress window is shown, since that window
            ' names the folder and the download writes into it.
            System.IO.Directory.CreateDirectory(localResponsesFolder)
            ClearinghouseSftpClient.AddLog(logLines, "download setup", "success", "", "Local save folder: " & localResponsesFolder)
            checkingForm = ShowSftpWorking(localResponsesFolder)
            If isActive Then
                remoteDownloadFolder = GetRowString(rwClearinghouse, "FTPRCVFILEFOLDER")
                ' A blank remote folder is raised as an exception so the Catch below logs it as a
                ' download failure and it shows in the summary as the fallback message.
                If remoteDownloadFolder.Trim.Length = 0 Then
                    Throw New ApplicationException("Please configure the Download Folder (Responses Received) in Clearinghouse Setup.")
                End If
                Dim sftpClient = CreateClearinghouseSftpClient(rwClearinghouse)
                sftpClient.DownloadOutboundReports(remoteDownloadFolder, localResponsesFolder, downloadedFiles, errorMessage, logLines)
            Else
                downloadedFiles = New List(Of String)()
                ' This message is passed as the fallback text, but BuildDownloadSummary shows it
                ' only when a failure line exists, and this branch logs a skip.
                errorMessage = "SFTP is not active for this clearinghouse. Imported response files already on this computer."
                ClearinghouseSftpClient.AddLog(logLines, "download", "skip", "", errorMessage)
            End If
            ' Import runs in both branches and reads the whole local folder through
            ' GetResponseImportCandidates, so files downloaded earlier are offered again on every
            ' check.
            importResult = ClaimResponseImporter.ImportDownloadedFiles(GetResponseImportCandidates(localResponsesFolder, downloadedFiles), logLines)
        Catch ex As Exception
            errorMessage = ex.Message
            ClearinghouseSftpClient.AddLog(logLines, "download", "fail", "", errorMessage)
        Finally
            If checkingForm IsNot Nothing Then
                checkingForm.Close()
                checkingForm.Dispose()
            End If
            Me.Cursor = Cursors.Default
            UpdateStatus("")
            ' The saved Enabled state is restored first, but UpdateSftpButtons then recomputes
            ' Enabled from the bill type, so the final state follows the button's visibility.
            BtSftpResponses.Enabled = previousEnabled
            UpdateSftpButtons()
        End Try

        ShowSftpSummary("SFTP Responses", BuildDownloadSummary(logLines, remoteDownloadFolder, localResponsesFolder, downloadedFiles, errorMessage, importResult), logLines, localResponsesFolder)
    End Sub

    ''' <summary>
    ''' Imports one response file the user picks, starting in the local responses folder, which is
    ''' created first so the dialog can open there. Cancelling the dialog returns without a summary.
    ''' Any exception is shown as an error summary with the import log.
    ''' </summary>
    Private Sub BtImportResponseFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtImportResponseFile.Click
        Dim localResponsesFolder = GetLocalResponseDownloadFolder()
        Dim logLines As New List(Of String)

        Try
            System.IO.Directory.CreateDirectory(localResponsesFolder)
            Using dialog As New OpenFileDialog()
                dialog.Title = "Import Existing Response File"
                dialog.InitialDirectory = localResponsesFolder
                dialog.Filter = "Response files (*.txt)|*.txt|All files (*.*)|*.*"
                dialog.Multiselect = False
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

                Dim result = ClaimResponseImporter.ImportSingleResponseFileForTest(dialog.FileName, logLines)
                Dim summary = "Import Existing Response File" & Environment.NewLine & Environment.NewLine &
                    "File selected: " & System.IO.Path.GetFileName(dialog.FileName) & Environment.NewLine &
                    "Parsed count: " & result.ClaimsParsed.ToString() & Environment.NewLine &
                    "Rejected imported count: " & result.RejectedClaims.ToString() & Environment.NewLine &
                    "Duplicate skipped: " & If(result.DuplicateFilesSkipped > 0, "Yes", "No") & Environment.NewLine &
                    "Unmatched count: " & result.UnmatchedClaims.ToString()
                ' The importer's error text is appended only when it is non-blank, after the
                ' counts.
                If result.ErrorMessage.Trim.Length > 0 Then
                    summary &= Environment.NewLine & "Error: " & result.ErrorMessage
                End If
                ShowSftpSummary("Import Existing Response File", summary, logLines, localResponsesFolder)
            End Using
        Catch ex As Exception
            ClearinghouseSftpClient.AddLog(logLines, "277 import", "fail", "", ex.Message)
            ShowSftpSummary("Import Existing Response File", "Import Existing Response File" & Environment.NewLine & Environment.NewLine & "Error: " & ex.Message, logLines, localResponsesFolder)
        End Try
    End Sub
    Private Function GetLocalResponseDownloadFolder() As String
        ' Mono has no drive C: there the same folder stands under the user's home.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Return System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "BravaZo", "ElectricClaim", "Responses")
        Return "C:\BravaZo\ElectricClaim\Responses"
    End Function


    ''' <summary>
    ''' Dispatches the search to the paper or electronic path. For any other bill type it does
    ''' nothing, so the grid keeps whatever it had.
    ''' </summary>
    Private Sub Run()
        Select Case billType
            Case BillTypeEnum.PAPER
                RunPaper()
            Case BillTypeEnum.ELECTRONIC
                RunElectronic()
        End Select

    End Sub


    ''' <summary>
    ''' Loads paper claims for the chosen form type, decorates them in UpdateFields and binds them
    ''' with a fixed column layout. If the form type matches neither name, the grid is cleared and
    ''' left unbound.
    ''' </summary>
    Private Function RunPaper() As Boolean
        Dim dvClaims As DataView = Nothing
        Dim BInfo As bsDataGrid.bsBrowseInfo = Nothing


        If CmType.SelectedItem.Equals("CMS-1500") Then
            dvClaims = Get1500PaperClaims()
        ElseIf CmType.SelectedItem.Equals("UB-04") Then
            dvClaims = GetUBPaperClaims()
        End If

        GridClaims.Clear()
        If Not dvClaims Is Nothing Then
            UpdateFields(dvClaims)

            BInfo = New bsDataGrid.bsBrowseInfo
            BInfo.AddBoolColumn("_SELECT", "", 20)

            ' Both branches add the same PAN column; only when IsPAN2 is false is it
            ' right-aligned.
            If Main.SI.IsPAN2 Then
                BInfo.AddTextColumn("PAN", "PAN", 65)
            Else
                BInfo.AddTextColumn("PAN", "PAN", 65)
                BInfo(BInfo.ColumnCount - 1).DataGridColumn.Alignment = HorizontalAlignment.Right
            End If
            BInfo.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
            BInfo.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
            BInfo.AddDateColumn("SERVFROM", "DoS", 65)
            BInfo.AddTextColumn("_RENDPROV", "Rendering Provider", 120)
            ' For Independent billing, the Independent insurer column comes first so it leads the
            ' insurer columns.
            If CmBillTo.SelectedItem.Equals("Independent") = True Then
                BInfo.AddTextColumn("_INDEPENDENT", "Independent", 80)
                BInfo.AddTextColumn("_PRIMARY", "Primary", 80)
                BInfo.AddTextColumn("_SECONDARY", "Secondary", 80)
                BInfo.AddTextColumn("_TERTIARY", "Tertiary", 80)
            Else
                BInfo.AddTextColumn("_PRIMARY", "Primary", 80)
                BInfo.AddTextColumn("_SECONDARY", "Secondary", 80)
                BInfo.AddTextColumn("_TERTIARY", "Tertiary", 80)
            End If

            ' The processed date is shown only for Reprocess and Closed, the modes where claims
            ' have already been billed.
            If RbReporcess.Checked = True OrElse RbClosed.Checked = True Then
                BInfo.AddDateColumn("DATEPROC", "Processed", 65)
            End If

            dvClaims.AllowNew = False ' disallow add new rows'
            ' Sorting by LASTNAME then SERVFROM also sets the row order that CreateReport1500Form
            ' uses when it groups consecutive claims of one patient onto shared pages.
            dvClaims.Sort = "LASTNAME, SERVFROM"

            ' The table style's MappingName must match the DataTable name, or the grid ignores the
            ' column style built from BInfo.
            GridClaims.TableStyles(0).MappingName = dvClaims.Table.TableName

            GridClaims.InitializeColumns(BInfo)
            GridClaims.DataSource = dvClaims
            UpdateStatus(dvClaims.Count)
        End If
    End Function

    ''' <summary>
    ''' Builds the paper CMS-1500 query for the selected bill-to level. Every branch keeps non-UB-04
    ''' claims with IDINSUR above 0 that are not marked ISNOTBILL, applies the status clause from
    ''' the radio buttons, and requires the insurer at that level to have BILLTYPE PAPER. The left
    ''' join to TRANSACT plus GROUP BY over the first 15 columns collapses each claim to one row
    ''' carrying its earliest service date.
    ''' </summary>
    Private Function Get1500PaperClaims() As DataView
        Dim sSQLRowClause As String = ""
        Dim sSQLAddParam As String = ""
        Dim sSQLPrv As String = ""

        ' Index 0 means all providers, written as ">-999999", which matches any provider ID above
        ' that value; otherwise the selected ID is compared for equality.
        If CmProvider.SelectedIndex = 0 Then
            sSQLPrv = ">-999999 "
        Else
            sSQLPrv = " = " & CmProvider.Value & " "
        End If

        If CmBillTo.SelectedItem.Equals("Secondary") = True Then
            ' For Secondary: Bill picks claims not yet sent to the secondary after the primary
            ' paid, Reprocess picks those already sent, and Closed picks any claim with zero
            ' balance or marked paid. With no radio checked, no status clause is added.
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISSECBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISPRIPAID"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISSECBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISPRIPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 as IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " &
                "where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISPRIBILL " & sSQLAddParam & " and SINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "
        ElseIf CmBillTo.SelectedItem.Equals("Tertiary") = True Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISTERBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISSECPAID"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISTERBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISSECPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            ' The insurer columns are selected in a different order here, but they are read by
            ' alias in UpdateFields, so the order does not affect the display.
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "0 as IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on (TINS.ID = CLAIMS.IDINSURTER ) " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISSECBILL AND CLAIMS.ISSECPAID " & sSQLAddParam & " and TINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "
        ElseIf CmBillTo.SelectedItem.Equals("Independent") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISINDBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND (CLAIMS.IDINSURPRI = CLAIMS.IDINSURDET OR (CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET AND Not CLAIMS.ISINDBILL)) "
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISINDBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            ' IINS is joined only when the claim's detail insurer differs from its primary. A
            ' claim whose detail insurer is the primary gets NULL for IINS.IDINSUR and so fails
            ' the PAPER check at the end of the WHERE clause.
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "IINS.IDINSUR AS IIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR," &
                "PINS.IDINSUR AS PIIDINSUR," &
                "SINS.IDINSUR AS SIIDINSUR," &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID AND CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 " & sSQLAddParam & " and IINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                "GROUP BY 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "
        ElseIf CmBillTo.SelectedItem.Equals("Primary") = True Then
            If RbBill.Checked = True Then
                ' Primary Bill accepts a claim when the detail insurer is the primary, or when it
                ' differs and the independent bill has already been sent (ISINDBILL).
                sSQLAddParam = " AND !CLAIMS.ISPRIBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND (CLAIMS.IDINSURPRI = CLAIMS.IDINSURDET OR (CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET AND CLAIMS.ISINDBILL)) "
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISPRIBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 as IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " &
                "where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 " & sSQLAddParam & " AND PINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') GROUP BY 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "
        End If

        Return Main.DM.GetData(sSQLRowClause)

    End Function

    ''' <summary>
    ''' Builds the electronic CMS-1500 query. It differs from the paper version in selecting 14
    ''' columns, taking IDPATIENT from PATIENT1 and dropping ISUB04, requiring BILLTYPE ELECTRONIC
    ''' with IDMEDICARE equal to the chosen clearinghouse, and ORing the rebill flag into Bill mode.
    ''' </summary>
    Friend Function Get1500ElectronicClaims() As DataView
        Dim sSQLRowClause As String = ""
        Dim sSQLAddParam As String = ""
        Dim sSQLPrv As String = ""
        ' Fetched once per query. It is either empty or " OR …", so it is always placed just
        ' before a closing parenthesis in the Bill clauses below.
        Dim electronicRebillClause As String = GetNeedsRebilledBillCondition()

        If CmProvider.SelectedIndex = 0 Then
            sSQLPrv = ">-999999 "
        Else
            sSQLPrv = " = " & CmProvider.Value & " "
        End If


        If CmBillTo.SelectedItem.Equals("Secondary") = True Then
            If RbBill.Checked = True Then
                ' With the rebill columns present this reads "… AND ((!CLAIMS.ISSECBILL AND
                ' CLAIMS.ISPRIPAID) OR IFNULL(CLAIMS.NEEDSREBILLED,0)=1)". A claim flagged for
                ' rebilling therefore appears in Bill mode even if it was already sent, as long as
                ' it still has a balance and is not paid.
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND ((!CLAIMS.ISSECBILL AND CLAIMS.ISPRIPAID)" & electronicRebillClause & ")"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISSECBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISPRIPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISPRIBILL " & sSQLAddParam & " AND SINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "


        ElseIf CmBillTo.SelectedItem.Equals("Tertiary") Then

            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND ((!CLAIMS.ISTERBILL AND CLAIMS.ISSECPAID)" & electronicRebillClause & ")"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISTERBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISSECPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISSECBILL AND CLAIMS.ISSECPAID " & sSQLAddParam & " and TINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        ElseIf CmBillTo.SelectedItem.Equals("Independent") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND (!CLAIMS.ISINDBILL" & electronicRebillClause & ")"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISINDBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "IINS.IDINSUR AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join INSURDETAILS IINS on CLAIMS.IdInsurDet = IINS.ID AND CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 " & sSQLAddParam & " and IINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        ElseIf CmBillTo.SelectedItem.Equals("Primary") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND ((!CLAIMS.ISPRIBILL AND (CLAIMS.IDINSURPRI = CLAIMS.IDINSURDET OR (CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET AND CLAIMS.ISINDBILL)))" & electronicRebillClause & ") "
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISPRIBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID "
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If

            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID =  CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " AND not CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 " & sSQLAddParam & " AND PINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        End If

        Return Main.DM.GetData(sSQLRowClause)

    End Function

    ''' <summary>
    ''' Builds the electronic UB-04 query. It matches the CMS-1500 electronic version except that it
    ''' requires CLAIMS.ISUB04, and its Primary branch can fall back to the patient's current
    ''' primary policy in Reprocess mode.
    ''' </summary>
    Friend Function GetUBElectronicClaims() As DataView
        Dim sSQLRowClause As String = ""
        Dim sSQLAddParam As String = ""
        Dim sSQLPrv As String = ""
        Dim electronicRebillClause As String = GetNeedsRebilledBillCondition()

        If CmProvider.SelectedIndex = 0 Then
            sSQLPrv = ">-999999 "
        Else
            sSQLPrv = " = " & CmProvider.Value & " "
        End If

        If CmBillTo.SelectedItem.Equals("Secondary") = True Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND ((!CLAIMS.ISSECBILL AND CLAIMS.ISPRIPAID)" & electronicRebillClause & ")"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISSECBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISPRIPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISPRIBILL " & sSQLAddParam & " AND SINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        ElseIf CmBillTo.SelectedItem.Equals("Tertiary") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND ((!CLAIMS.ISTERBILL AND CLAIMS.ISSECPAID)" & electronicRebillClause & ")"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISTERBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISSECPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISSECBILL AND CLAIMS.ISSECPAID " & sSQLAddParam & " and TINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        ElseIf CmBillTo.SelectedItem.Equals("Independent") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND (!CLAIMS.ISINDBILL" & electronicRebillClause & ")"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISINDBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "IINS.IDINSUR AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join INSURDETAILS IINS on CLAIMS.IdInsurDet = IINS.ID AND CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 " & sSQLAddParam & " and IINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        ElseIf CmBillTo.SelectedItem.Equals("Primary") Then
            Dim appealPrimaryJoin As String = ""
            Dim primaryInsurExpression As String = "PINS.IDINSUR"
            If RbBill.Checked = True Then
                sSQLAddParam = " AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND ((!CLAIMS.ISPRIBILL AND (CLAIMS.IDINSURPRI = CLAIMS.IDINSURDET OR (CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET AND CLAIMS.ISINDBILL)))" & electronicRebillClause & ") "
            ElseIf RbReporcess.Checked = True Then
                ' In Reprocess mode the rebill flag is ORed with ISPRIBILL, so claims flagged for
                ' rebilling show here as well as ones already sent to the primary.
                sSQLAddParam = " AND (CLAIMS.ISPRIBILL" & electronicRebillClause & ") AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
                ' APINS is the patient's active INSURDETAILS row of type PRIMARY with the highest
                ' ID, used when the claim itself has no primary detail linked.
                appealPrimaryJoin = "left join INSURDETAILS APINS on APINS.ID = (select MAX(APINS2.ID) " &
                "from INSURDETAILS APINS2 " &
                "where APINS2.IDPATIENT = CLAIMS.IDPATIENT " &
                "AND trim(upper(APINS2.INSTYPE))='PRIMARY' " &
                "AND APINS2.ISACTIVE) "
                ' IFNULL prefers the claim's own primary insurer and uses the patient's active
                ' primary only when the claim has none. The same expression is used for the
                ' PIIDINSUR column and for the clearinghouse filter, so the shown insurer is the
                ' one that was checked.
                primaryInsurExpression = "IFNULL(PINS.IDINSUR, APINS.IDINSUR)"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If

            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.ID as IDPATIENT, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                primaryInsurExpression & " AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 AS IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID =  CLAIMS.IDINSURPRI " & appealPrimaryJoin &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " AND CLAIMS.ISUB04 AND NOT ISNOTBILL " & sSQLAddParam & " AND " & primaryInsurExpression & " in (select ID from INSUR where trim(upper(BILLTYPE))='ELECTRONIC' and IDMEDICARE=" & CmMedicare.Value.ToString & " ) " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14 "

        End If

        Return Main.DM.GetData(sSQLRowClause)

    End Function

    ''' <summary>
    ''' Returns the rebill OR-clause only when ClaimRebillWorkflow confirms the NEEDSREBILLED column
    ''' exists. Otherwise it returns "", so the queries never name a missing column. IFNULL makes a
    ''' NULL flag count as not flagged.
    ''' </summary>
    Private Function GetNeedsRebilledBillCondition() As String
        If ClaimRebillWorkflow.EnsureClaimRebillColumns() Then
            Return " OR IFNULL(CLAIMS.NEEDSREBILLED,0)=1"
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Builds the paper UB-04 query. It mirrors Get1500PaperClaims but requires CLAIMS.ISUB04 and
    ''' has its own Independent rules.
    ''' </summary>
    Private Function GetUBPaperClaims() As DataView
        Dim sSQLRowClause As String = ""
        Dim sSQLAddParam As String = ""
        Dim sSQLPrv As String = ""

        If CmProvider.SelectedIndex = 0 Then
            sSQLPrv = ">-999999 "
        Else
            sSQLPrv = " = " & CmProvider.Value & " "
        End If


        If CmBillTo.SelectedItem.Equals("Secondary") = True Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISSECBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISPRIPAID"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISSECBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISPRIPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                    "PATIENT1.PAN, " &
                    "PATIENT1.PAN as PANNUM, " &
                    "CLAIMS.ID, " &
                    "CLAIMS.ISUB04, " &
                    "CLAIMS.IDPATIENT, " &
                    "PATIENT1.LASTNAME, " &
                    "PATIENT1.FIRSTNAME, " &
                    "PATIENT2.DOB, " &
                    "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                    "PINS.IDINSUR AS PIIDINSUR, " &
                    "SINS.IDINSUR AS SIIDINSUR, " &
                    "TINS.IDINSUR AS TIIDINSUR, " &
                    "0 as IIIDINSUR, " &
                    "PATIENT2.NOINSUR, " &
                    "CLAIMS.DATEPROC, " &
                    "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                    "from CLAIMS " &
                    "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                    "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                    "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                    "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                    "left join INSURDETAILS TINS on TINS.ID = CLAIMS.IDINSURTER " &
                    "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " &
                    "where CLAIMS.IDRENDPROV " & sSQLPrv & " AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND NOT ISNOTBILL and CLAIMS.ISUB04 AND CLAIMS.ISPRIBILL " & sSQLAddParam & "  and SINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                    " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "

        ElseIf CmBillTo.SelectedItem.Equals("Tertiary") = True Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISTERBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISSECPAID"
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISTERBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND CLAIMS.ISSECPAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "0 as IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on PINS.ID = CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS SINS on SINS.ID = CLAIMS.IDINSURSEC " &
                "left join INSURDETAILS TINS on (TINS.ID = CLAIMS.IDINSURTER ) " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and CLAIMS.ISUB04 AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND CLAIMS.ISSECBILL AND CLAIMS.ISSECPAID " & sSQLAddParam & " and TINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                " group by 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "

        ElseIf CmBillTo.SelectedItem.Equals("Independent") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISINDBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
            ElseIf RbReporcess.Checked = True Then
                ' Independent Reprocess here also requires ISINDPAID and a strictly positive
                ' balance, not just a non-zero one.
                sSQLAddParam = " AND CLAIMS.ISINDBILL AND CLAIMS.ISINDPAID AND CLAIMS.BALANCE>0 AND !CLAIMS.PAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If
            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "IINS.IDINSUR AS IIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR," &
                "PINS.IDINSUR AS PIIDINSUR," &
                "SINS.IDINSUR AS SIIDINSUR," &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID AND CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " &
                "where CLAIMS.IDRENDPROV " & sSQLPrv & " and CLAIMS.ISUB04" & sSQLAddParam & " AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 " &
                "and IINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                "GROUP BY 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "

        ElseIf CmBillTo.SelectedItem.Equals("Primary") Then
            If RbBill.Checked = True Then
                sSQLAddParam = " AND !CLAIMS.ISPRIBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID AND (CLAIMS.IDINSURPRI = CLAIMS.IDINSURDET OR (CLAIMS.IDINSURPRI <> CLAIMS.IDINSURDET AND CLAIMS.ISINDBILL)) "
            ElseIf RbReporcess.Checked = True Then
                sSQLAddParam = " AND CLAIMS.ISPRIBILL AND CLAIMS.BALANCE<>0 AND !CLAIMS.PAID"
            ElseIf RbClosed.Checked = True Then
                sSQLAddParam = " AND (CLAIMS.BALANCE=0 or CLAIMS.PAID) "
            End If

            sSQLRowClause = "select " &
                "PATIENT1.PAN, " &
                "PATIENT1.PAN as PANNUM, " &
                "CLAIMS.ID, " &
                "CLAIMS.ISUB04, " &
                "CLAIMS.IDPATIENT, " &
                "PATIENT1.LASTNAME, " &
                "PATIENT1.FIRSTNAME, " &
                "PATIENT2.DOB, " &
                "CLAIMS.IDRENDPROV AS IDPHYSPROV, " &
                "PINS.IDINSUR AS PIIDINSUR, " &
                "SINS.IDINSUR AS SIIDINSUR, " &
                "TINS.IDINSUR AS TIIDINSUR, " &
                "0 as IIIDINSUR, " &
                "PATIENT2.NOINSUR, " &
                "CLAIMS.DATEPROC, " &
                "MIN(TRANSACT.SERVFROM) as SERVFROM " &
                "from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " &
                "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " &
                "left join INSURDETAILS PINS on CLAIMS.IDINSURPRI = PINS.ID " &
                "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " &
                "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " &
                "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS where CLAIMS.IDRENDPROV " & sSQLPrv & " and CLAIMS.ISUB04" & sSQLAddParam & " AND NOT ISNOTBILL AND CLAIMS.IDINSUR > 0 AND PINS.IDINSUR in (select ID from INSUR where trim(upper(BILLTYPE))='PAPER') " &
                "GROUP BY 1,2,3,4,5,6,7,8,9,10,11,12,13,14,15 "

        End If

        Return Main.DM.GetData(sSQLRowClause)

    End Function

    ''' <summary>
    ''' Adds the display columns (_SELECT, _RENDPROV and the four insurer codes) to the query's
    ''' table and fills them for each row. The Columns.Add calls throw if the columns already exist,
    ''' so it has to run once on each freshly loaded DataView, which both Run paths do.
    ''' </summary>
    Private Sub UpdateFields(ByRef dvClaims As DataView)
        Dim row As DataRow
        Dim idProv As Integer

        Dim rw As DataRow
        Dim idPrimary As Integer = 0
        Dim idSecondary As Integer = 0
        Dim idTertiary As Integer = 0
        Dim idIndependent As Integer = 0

        Dim sPrimary As String = ""
        Dim sSecondary As String = ""
        Dim sTertiary As String = ""
        Dim sIndependent As String = ""

        dvClaims.Table.Columns.Add("_SELECT", GetType(Boolean))
        dvClaims.Table.Columns.Add("_RENDPROV")
        dvClaims.Table.Columns.Add("_PRIMARY")
        dvClaims.Table.Columns.Add("_SECONDARY")
        dvClaims.Table.Columns.Add("_TERTIARY")
        dvClaims.Table.Columns.Add("_INDEPENDENT")

        For Each row In dvClaims.Table.Rows
            sPrimary = ""
            sSecondary = ""
            sTertiary = ""
            sIndependent = ""

            ' Every row starts unticked. IsGridTicked and the export paths rely on _SELECT never
            ' being NULL.
            row("_SELECT") = False
            idProv = row("IDPHYSPROV")
            rw = Main.DM.Phys.GetRowById2(idProv)
            If rw Is Nothing Then
                row("_RENDPROV") = ""
            Else
                ' The rendering provider shows as "LASTNAME, FIRSTNAME", or as "" when the
                ' provider row cannot be found.
                row("_RENDPROV") = CStr(rw("LASTNAME")).Trim & ", " & CStr(rw("FIRSTNAME")).Trim
            End If

            ' The insurer ID columns can be NULL from the left joins, or 0 from the "0 as
            ' IIIDINSUR" placeholders. Both leave the code blank, and so does an ID with no
            ' matching INSUR row.
            If Not TypeOf (row("PIIDINSUR")) Is System.DBNull Then
                idPrimary = CInt(row("PIIDINSUR"))
                If idPrimary > 0 Then
                    rw = Main.DM.Insur.GetRowById2(idPrimary)
                    If Not rw Is Nothing Then
                        sPrimary = CStr(rw("CODE")).Trim
                    End If
                End If
            End If

            If Not TypeOf (row("SIIDINSUR")) Is System.DBNull Then
                idSecondary = CInt(row("SIIDINSUR"))
                If idSecondary > 0 Then
                    rw = Main.DM.Insur.GetRowById2(idSecondary)
                    If Not rw Is Nothing Then
                        sSecondary = CStr(rw("CODE")).Trim
                    End If
                End If
            End If

            If Not TypeOf (row("TIIDINSUR")) Is System.DBNull Then
                idTertiary = CInt(row("TIIDINSUR"))
                If idTertiary > 0 Then
                    rw = Main.DM.Insur.GetRowById2(idTertiary)
                    If Not rw Is Nothing Then
                        sTertiary = CStr(rw("CODE")).Trim
                    End If
                End If
            End If
            If Not TypeOf (row("IIIDINSUR")) Is System.DBNull Then
                idIndependent = CInt(row("IIIDINSUR"))
                If idIndependent > 0 Then
                    rw = Main.DM.Insur.GetRowById2(idIndependent)
                    If Not rw Is Nothing Then
                        sIndependent = CStr(rw("CODE")).Trim
                    End If
                End If
            End If

            If Not TypeOf (row("DATEPROC")) Is System.DBNull Then
                ' A stored processed date of 12/30/1899 is replaced with New Date(), the default
                ' Date value.
                If CDate(row("DATEPROC")) = #12/30/1899# Then
                    row("DATEPROC") = New Date()
                End If
            End If

            row("_PRIMARY") = sPrimary
            row("_SECONDARY") = sSecondary
            row("_TERTIARY") = sTertiary
            row("_INDEPENDENT") = sIndependent
        Next

    End Sub

    ''' <summary>
    ''' The electronic search requires a clearinghouse, since every electronic query filters on its
    ''' ID. With index 0 selected, it focuses the combo and returns without touching the grid.
    ''' Otherwise it loads and binds the same way as RunPaper but sorts by last name only.
    ''' </summary>
    Private Sub RunElectronic()
        Dim bIsDiffClaims As Boolean = True

        If CmMedicare.SelectedIndex = 0 Then   'check if Medicare is specified'
            CmMedicare.Focus()
            Exit Sub
        End If
        Dim dvClaims As DataView = Nothing
        Dim BInfo As bsDataGrid.bsBrowseInfo = Nothing


        If CmType.SelectedItem.Equals("CMS-1500") Then
            dvClaims = Get1500ElectronicClaims()
        ElseIf CmType.SelectedItem.Equals("UB-04") Then
            dvClaims = GetUBElectronicClaims()
        End If

        GridClaims.Clear()
        If Not dvClaims Is Nothing Then
            UpdateFields(dvClaims)
            BInfo = New bsDataGrid.bsBrowseInfo
            BInfo.AddBoolColumn("_SELECT", "", 20)
            If Main.SI.IsPAN2 Then
                BInfo.AddTextColumn("PAN", "PAN", 65)
            Else
                BInfo.AddTextColumn("PAN", "PAN", 65)
                BInfo(BInfo.ColumnCount - 1).DataGridColumn.Alignment = HorizontalAlignment.Right
            End If
            BInfo.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
            BInfo.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
            BInfo.AddDateColumn("SERVFROM", "DoS", 65)
            BInfo.AddTextColumn("_RENDPROV", "Rendering Provider", 120)
            ' bIsDiffClaims is always True here, so the comparison picks the Independent layout
            ' exactly when Independent is the selected bill-to.
            If bIsDiffClaims = CmBillTo.SelectedItem.Equals("Independent") Then
                BInfo.AddTextColumn("_INDEPENDENT", "Independent", 80)
                BInfo.AddTextColumn("_PRIMARY", "Primary", 80)
                BInfo.AddTextColumn("_SECONDARY", "Secondary", 80)
                BInfo.AddTextColumn("_TERTIARY", "Tertiary", 80)
            Else
                BInfo.AddTextColumn("_PRIMARY", "Primary", 80)
                BInfo.AddTextColumn("_SECONDARY", "Secondary", 80)
                BInfo.AddTextColumn("_TERTIARY", "Tertiary", 80)
            End If
            If RbReporcess.Checked OrElse RbClosed.Checked Then
                BInfo.AddDateColumn("DATEPROC", "Processed", 65)
            End If

            dvClaims.AllowNew = False ' disallow add new rows'
            dvClaims.Sort = "[LASTNAME]"

            GridClaims.TableStyles(0).MappingName = dvClaims.Table.TableName

            GridClaims.InitializeColumns(BInfo)
            GridClaims.DataSource = dvClaims
            UpdateStatus(dvClaims.Count)

        End If

    End Sub

    Private Function GridInit() As Boolean
        GridClaims.TabIndex = 1
        GridClaims.ReadOnly = True
        GridClaims.CaptionVisible = False
        GridClaims.IsUseShiftSelectMode = True
        GridClaims.IsUseSelectMode = True
    End Function 'GridInit

    ''' <summary>
    ''' Marks each exported claim. With Record Transaction ticked it adds a bill-sent entry for the
    ''' selected level and sets the electronic processed flag. With it unticked, the flag is set
    ''' only when Debug is off. The rebill flag is cleared only when the processed flag was set, and
    ''' pay and adjustment flags are recalculated for every ID. For example, with Record off and
    ''' Debug on, only CalcClaimPaynAdjFlags runs.
    ''' </summary>
    Private Sub MarkClaimsAsProcessed(ByVal Ids As ArrayList)
        Dim id As Integer
        Dim i As Integer

        Main.WaitShow()

        For i = 0 To Ids.Count - 1
            id = Ids(i)
            Dim processFlagUpdated As Boolean = False
            If ChRecordTransaction.Checked Then
                ' If the bill-to text matches none of the four cases, no bill-sent entry is added,
                ' but the processed flag is still set.
                Select Case CmBillTo.SelectedItem.ToString
                    Case "Primary"
                        Main.DM.AddBillSent(id, Now, Main.CN_PRIMARY_1)
                    Case "Secondary"
                        Main.DM.AddBillSent(id, Now, Main.CN_SECONDARY_2)
                    Case "Tertiary"
                        Main.DM.AddBillSent(id, Now, Main.CN_TERTIARY_6)
                    Case "Independent"
                        Main.DM.AddBillSent(id, Now, Main.CN_INDEPENDENT_7)
                End Select

                Main.DM.UpdateClaimsEProcessedFlag(id, True)
                processFlagUpdated = True
            ElseIf Not ChDebug.Checked Then
                Main.DM.UpdateClaimsEProcessedFlag(id, True)
                processFlagUpdated = True
            End If
            If processFlagUpdated Then
                ClaimRebillWorkflow.ClearClaimNeedsRebilled(id)
            End If
            Main.DM.CalcClaimPaynAdjFlags(id)
        Next

        Main.WaitDelete()

    End Sub

    ''' <summary>
    ''' Called on every criteria change so the grid never shows rows loaded under different
    ''' criteria. The user must press Search again before printing or exporting.
    ''' </summary>
    Private Sub ClearGridClaims()
        If GridClaims IsNot Nothing Then
            GridClaims.DataSource = Nothing
            GridClaims.Clear()
        End If
        UpdateResultsShell()
    End Sub

    ''' <summary>
    ''' Prints the ticked claims. It groups them by patient, counts their service lines, splits each
    ''' patient's lines into pages, and opens the report. If the report returns Yes, it records
    ''' bill-sent entries and processed flags as requested and remembers the claim IDs. The wait
    ''' indicator is closed on every exit path.
    ''' </summary>
    Friend Sub CreateReport1500Form(ByVal dvClaims As DataView,
                                    typeIndex As Integer,
                                    bRecordTransaction As Boolean,
                                    IsPrintUB04as1500 As Boolean,
                                    IsModal As Boolean)

        Dim row As DataRowView
        Dim i As Integer = 0

        Main.WaitShow()

        ' The filter replaces any search filter, so dvClaims.Count and the loop below see only the
        ' ticked rows.
        dvClaims.RowFilter = "_SELECT = 1"
        If Main.DM.GetSelectedCount(dvClaims) = 0 Then
            Main.WaitDelete()
            MsgBox("No claims to print.", Main.CStl(MsgBoxStyle.Exclamation), Main.C_MED)
            Exit Sub
        End If

        Dim arPats As New arPat1500

        Dim nCurrentPatient As Integer = -1
        Me.PbClaims.Minimum = 1
        Me.PbClaims.Maximum = dvClaims.Count

        For i = 0 To dvClaims.Count - 1
            row = dvClaims(i)
            If CBool(row("_SELECT")) Then
                ' When IsDiffClaims is on, or for UB-04, every claim becomes its own patient entry
                ' even if the patient repeats. Otherwise consecutive claims of the same patient
                ' are merged. For example, patients 5, 5, 7, 5 in view order give [5: two claims],
                ' [7: one], [5: one]. The result therefore depends on the grid's sort order.
                If Main.SI.IsDiffClaims Or CmType.SelectedItem.Equals("UB-04") Then
                    nCurrentPatient = CInt(row("IDPATIENT"))
                    arPats.AddPatient(nCurrentPatient)
                    arPats.ItemLast.AddClaim(CInt(row("ID")))
                Else
                    If CBool(row("_SELECT")) Then
                        If Not nCurrentPatient = CInt(row("IDPATIENT")) Then
                            nCurrentPatient = CInt(row("IDPATIENT"))
                            arPats.AddPatient(nCurrentPatient)
                        End If
                        arPats.ItemLast.AddClaim(CInt(row("ID")))

                    End If
                End If
            End If
            Me.PbClaims.Value = i + 1
        Next
        row = Nothing

        'get total service lines for all claims for a given patient'
        For i = 0 To arPats.Count - 1
            Dim nServiceLines As Integer
            Dim IdClaim As Integer
            Dim j As Integer


            arPats.Item(i).ServiceLinesAll = 0

            For j = 0 To arPats.Item(i).Claims.Count - 1
                IdClaim = arPats.Item(i).Claims.Item(j).Id
                ' Each claim's service lines are the number of its TRANSACT rows, and the patient
                ' total is their sum. That total drives the page split below.
                nServiceLines = Main.DM.GetDataCount("select count(ID) from TRANSACT where IDCLAIMS=" & IdClaim.ToString)
                arPats.Item(i).Claims.Item(j).ServiceLines = nServiceLines
                arPats.Item(i).ServiceLinesAll = arPats.Item(i).ServiceLinesAll + nServiceLines

            Next
        Next

        Dim sarPats As New ArrayList

        Dim nServiceLinesMax As Integer = 6
        'nServiceLinesMax is a max number of service lines possible to print for the patient in UB claims
        If (IsPrintUB04as1500 = True) Then
            nServiceLinesMax = 6 'if UB-04 is printed as 1500 pages form then 6 max service lines per page'
        Else
            nServiceLinesMax = 22 'if UB-04 is printed as UB page form then up to 22 max service lines per page'
        End If


        For i = 0 To arPats.Count - 1 ' create list of all 'page patients'
            Dim nServiceLinesAll As Integer = arPats(i).ServiceLinesAll
            Dim sp As Integer = 1
            Dim j As Integer
            j = 1
            While j <= nServiceLinesAll
                Dim p As New Page1500

                ' Each page keeps the patient's first claim ID as its own and carries the full
                ' claim list, so the report can draw any page from the set.
                p.IdClaim = arPats(i).Claims(0).Id
                p.IdPatient = arPats.Item(i).Id
                p.IdsClaims = arPats.Item(i).Claims
                p.ServLinesCount = nServiceLinesAll
                ' The "/" operator divides as Double in Visual Basic, so Ceiling rounds a partial
                ' page up instead of truncating.
                p.ServPagesCount = Math.Ceiling(nServiceLinesAll / nServiceLinesMax)
                p.ServLineFrom = j
                p.ServSubPage = sp
                If j + (nServiceLinesMax - 1) <= nServiceLinesAll Then
                    p.ServLineTo = j + (nServiceLinesMax - 1)
                Else
                    p.ServLineTo = nServiceLinesAll
                End If

                sarPats.Add(p)
                sp = sp + 1

                j = j + nServiceLinesMax
            End While
        Next

        Dim formTypeIndex As Integer

        If CmType.SelectedItem.Equals("CMS-1500") Then
            formTypeIndex = 1
        ElseIf CmType.SelectedItem.Equals("UB-04") Then
            formTypeIndex = 2
        End If

        Dim fr As New FrRpt1500(sarPats, typeIndex, formTypeIndex, IsPrintUB04as1500, IsModal)
        ' Only a Yes from the report counts as printed. For any other result nothing is recorded
        ' or captured, but the report form is still disposed.
        If Main.RF.RunModal(fr) = DialogResult.Yes Then
            If bRecordTransaction Then
                Select Case typeIndex
                    Case Main.PRIMARY
                        Main.DM.AddBillSent(arPats, Now, Main.CN_PRIMARY_1)
                    Case Main.SECONDARY
                        Main.DM.AddBillSent(arPats, Now, Main.CN_SECONDARY_2)
                    Case Main.TERTIARY
                        Main.DM.AddBillSent(arPats, Now, Main.CN_TERTIARY_6)
                    Case Main.INDEPENDENT
                        Main.DM.AddBillSent(arPats, Now, Main.CN_INDEPENDENT_7)
                End Select

                Main.DM.UpdateClaimsProcessedFlag(arPats, True)
                Main.DM.UpdateClaimsBalances(arPats)
            Else
                ' Without Record Transaction the claims are still flagged as processed, except
                ' when Main.IsDev is set.
                If Not Main.IsDev Then
                    Main.DM.UpdateClaimsProcessedFlag(arPats, True)
                End If
            End If

            CaptureProcessedClaimIds(arPats)
        End If

        fr.Dispose()
        fr = Nothing

        Main.WaitDelete()
    End Sub

    ''' <summary>
    ''' Appends each positive claim ID from the printed set to ProcessedClaimIds, skipping any
    ''' already there, so repeated prints in one session do not add duplicates.
    ''' </summary>
    Private Sub CaptureProcessedClaimIds(ByVal arPats As arPat1500)
        If arPats Is Nothing Then
            Exit Sub
        End If

        For iPat As Integer = 0 To arPats.Count - 1
            For iClaim As Integer = 0 To arPats.Item(iPat).Claims.Count - 1
                Dim claimId As Integer = arPats.Item(iPat).Claims.Item(iClaim).Id

                If claimId > 0 AndAlso Not ProcessedClaimIds.Contains(claimId) Then
                    ProcessedClaimIds.Add(claimId)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' A blank message resets the status to "Ready"; any other message is shown trimmed.
    ''' </summary>
    Private Sub UpdateStatus(ByVal sMsg As String)
        If sMsg.Trim.Length = 0 Then
            LbStatus.Text = "Ready"
        Else
            LbStatus.Text = sMsg.Trim
        End If
    End Sub

    Private Sub UpdateStatus(ByVal nCount As Integer)
        LbStatus.Text = nCount.ToString & " Claim(s) fetched"
    End Sub

    ''' <summary>
    ''' Scans the underlying table rather than the view, so a ticked row hidden by the search filter
    ''' still counts as a selection.
    ''' </summary>
    Private Function IsGridTicked(ByVal dvData As DataView) As Boolean
        Dim nCount As Integer = 0
        Dim i As Integer

        If dvData Is Nothing Then
            Return False
        End If

        For i = 0 To dvData.Table.Rows.Count - 1
            If CBool(dvData.Table.Rows(i).Item("_SELECT")) = True Then
                nCount += 1
            End If
        Next

        If nCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints the ticked claims unless the sample-practice guard blocks submission printing.
    ''' CMS-1500 prints on 1500 pages and UB-04 on UB pages. The grid is reloaded afterwards with
    ''' Run, so printed claims drop out of Bill mode.
    ''' </summary>
    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        If Not SamplePracticeGuard.CanPrintForSubmission Then
            MessageBox.Show(SamplePracticeGuard.GetBlockedActionMessage("Claim-form printing"), "Unavailable in Sample Practice", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If GridClaims IsNot Nothing AndAlso GridClaims.DataSource IsNot Nothing Then
            Dim dv As DataView = CType(GridClaims.DataSource, DataView)
            Dim nType As Integer
            Dim sBillTo As String
            Dim RecordTransaction As Boolean

            sBillTo = CmBillTo.SelectedItem.ToString
            Select Case sBillTo
                Case "Primary"
                    nType = BillTo.PRIMARY
                Case "Secondary"
                    nType = BillTo.SECONDARY
                Case "Tertiary"
                    nType = BillTo.TERTIARY
                Case "Independent"
                    nType = BillTo.INDEPENDENT
            End Select

            RecordTransaction = True

            RecordTransaction = ChRecordTransaction.Checked

            If CmType.SelectedItem.Equals("CMS-1500") Then
                CreateReport1500Form(dv, nType, RecordTransaction, True, False)
            ElseIf CmType.SelectedItem.Equals("UB-04") Then
                CreateReport1500Form(dv, nType, RecordTransaction, False, False)
            End If
        End If

        Run()

    End Sub

    Private Sub BtCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        If GridClaims IsNot Nothing AndAlso GridClaims.DataSource IsNot Nothing Then
            GridClaims.CheckAll()
        End If
    End Sub

    ''' <summary>
    ''' Exports the ticked claims to a file the user chooses, using the writer for the selected form
    ''' type and structure. After a successful export it uploads the file over SFTP if active and
    ''' marks the claims as processed. The grid is reloaded at the end whatever the outcome.
    ''' </summary>
    Private Sub BtElectronic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtElectronic.Click
        If Not SamplePracticeGuard.AssertOutboundAllowed("Electronic claim submission") Then Return
        IsUseNewStructure = ChNewANSIStructure.Checked

        If GridClaims IsNot Nothing AndAlso GridClaims.DataSource IsNot Nothing Then
            Dim dv As DataView = CType(GridClaims.DataSource, DataView)
            'perform checks before starting export'
            If Not IsGridTicked(dv) Then ' no grid claims were chosen'
                MessageBox.Show("Please select Claim records before clicking on 'Electronic'", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Main.WaitShow()

            Dim sfd As New SaveFileDialog()
            Dim sFileFullName As String = ""
            Dim CateClaims As EB_Clearinghouse.ExportDataWriter = Nothing
            Dim EBClaims As New EB_Clearinghouse
            Dim CateClaimsNS As EB_Clearinghouse2.ExportDataWriter = Nothing
            Dim EBClaimsNS As New EB_Clearinghouse2
            Dim CateClaims5010 As EB5010.ExportDataWriter = Nothing
            Dim EBClaims5010 As New EB5010

            Dim UB04Claims As UB04.ExportDataWriter = Nothing
            Dim UB04claimsEB As New UB04

            Dim IdClaims As New ArrayList
            Dim IsClaimsExported As Boolean = False
            Dim nBillTo As Integer

            Select Case CmBillTo.SelectedItem.ToString
                Case "Primary"
                    nBillTo = BillTo.PRIMARY
                Case "Secondary"
                    nBillTo = BillTo.SECONDARY
                Case "Tertiary"
                    nBillTo = BillTo.TERTIARY
                Case "Independent"
                    nBillTo = BillTo.INDEPENDENT
            End Select

            Select Case CmType.SelectedItem.ToString
                Case "CMS-1500"
                    sfd.DefaultExt = "txt"
                Case "UB-04"
                    sfd.DefaultExt = "txt"
            End Select

            sfd.Title = "Select file for output"
            sfd.RestoreDirectory = True
            ' The wait indicator is closed before the save dialog so that it does not cover the
            ' dialog.
            Main.WaitDelete()

            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sFileFullName = sfd.FileName


                'get list of processed claimsIDs'
                IdClaims.Clear()
                ' IDs are collected through the view, so with a search filter active only ticked
                ' rows that pass the filter are later marked as processed.
                For i As Integer = 0 To dv.Count - 1
                    If CBool(dv(i).Item("_SELECT")) Then
                        IdClaims.Add(CInt(dv(i).Item("ID")))
                    End If
                Next

                Select Case CmType.SelectedItem.ToString
                    Case "CMS-1500"

                        Try
                            Dim UseFiveTen As Boolean = True

                            ' With UseFiveTen always True: a ticked new-structure box selects the
                            ' EB_Clearinghouse2 writer, a ticked 5010 box selects the EB5010
                            ' writer, and otherwise the EB_Clearinghouse writer is used. Only one
                            ' writer is ever created, so at most one of the three export blocks
                            ' below runs.
                            If UseFiveTen = IsUseNewStructure Then
                                CateClaimsNS = New EB_Clearinghouse2.ExportDataWriter(sFileFullName)
                                CateClaimsNS.ShowDebug = ChDebug.Checked
                            ElseIf UseFiveTen = ChIs5010Struct.Checked Then
                                CateClaims5010 = New EB5010.ExportDataWriter(sFileFullName)
                                CateClaims5010.ShowDebug = ChDebug.Checked
                            Else
                                CateClaims = New EB_Clearinghouse.ExportDataWriter(sFileFullName)
                                CateClaims.ShowDebug = ChDebug.Checked
                            End If
                        Catch ex As IO.IOException
                            MsgBox("File " & sFileFullName & " is locked by another application. Please select another file name.", MsgBoxStyle.Exclamation, Main.C_MED)
                        Catch ex As UnauthorizedAccessException
                            MsgBox("It is impossible to open " & sFileFullName & " file due to security or I/O error. Please select another file name.", MsgBoxStyle.Exclamation, Main.C_MED)
                        End Try


                        ' The empty first case skips the export when the writer was not created or
                        ' did not open. Only an open writer reaches Case True. Finally closes the
                        ' file even if the export throws.
                        Select Case True
                            Case CateClaimsNS Is Nothing, Not CateClaimsNS.Opened
                            Case True
                                Main.WaitShow()
                                Try
                                    If RbReporcess.Checked Then
                                        IsClaimsExported = EBClaimsNS.Export(dv, CateClaimsNS, EB_Clearinghouse2.TransactionType.Resubmitted, CmMedicare.Value, nBillTo)
                                    Else
                                        IsClaimsExported = EBClaimsNS.Export(dv, CateClaimsNS, EB_Clearinghouse2.TransactionType.Original, CmMedicare.Value, nBillTo)
                                    End If
                                Finally
                                    CateClaimsNS.Close()
                                End Try
                        End Select

                        Select Case True
                            Case CateClaims5010 Is Nothing, Not CateClaims5010.Opened
                            Case True
                                Main.WaitShow()
                                Try
                                    If RbReporcess.Checked Then
                                        IsClaimsExported = EBClaims5010.Export(dv, CateClaims5010, EB5010.TransactionType.Resubmitted, CmMedicare.Value, nBillTo)
                                    Else
                                        IsClaimsExported = EBClaims5010.Export(dv, CateClaims5010, EB5010.TransactionType.Original, CmMedicare.Value, nBillTo)
                                    End If
                                Finally
                                    CateClaims5010.Close()
                                End Try
                        End Select

                        Select Case True
                            Case CateClaims Is Nothing, Not CateClaims.Opened
                            Case True
                                Main.WaitShow()
                                Try
                                    If RbReporcess.Checked Then
                                        IsClaimsExported = EBClaims.Export(dv, CateClaims, EB_Clearinghouse.TransactionType.Resubmitted, CmMedicare.Value, nBillTo)
                                    Else
                                        IsClaimsExported = EBClaims.Export(dv, CateClaims, EB_Clearinghouse.TransactionType.Original, CmMedicare.Value, nBillTo)
                                    End If
                                Finally
                                    CateClaims.Close()
                                End Try
                        End Select

                    Case "UB-04"

                        ' Any of the four bill-to values passes this test. The UB-04 writer is
                        ' created here, and the export runs only when the writer reports the file
                        ' as opened.
                        Select Case True
                            Case CmBillTo.SelectedItem.ToString = "Primary", CmBillTo.SelectedItem.ToString = "Secondary", CmBillTo.SelectedItem.ToString = "Tertiary", CmBillTo.SelectedItem.ToString = "Independent"
                                Main.WaitShow()
                                UB04claimsEB = New UB04
                                UB04Claims = New UB04.ExportDataWriter(sFileFullName)
                                UB04Claims.ShowDebug = ChDebug.Checked
                                If UB04Claims.Opened Then
                                    Try
                                        If RbReporcess.Checked Then
                                            IsClaimsExported = UB04claimsEB.Export(dv, UB04Claims, UB04.TransactionType.Resubmitted, CmMedicare.Value, nBillTo)
                                        Else
                                            IsClaimsExported = UB04claimsEB.Export(dv, UB04Claims, UB04.TransactionType.Original, CmMedicare.Value, nBillTo)
                                        End If
                                    Finally
                                        UB04Claims.Close()
                                    End Try
                                End If
                                Main.WaitDelete()

                        End Select
                End Select

                Main.WaitDelete()

                ' For these roles the output file path is shown first, then the clearinghouse's
                ' WEBURL is opened in the browser.
                If Main.IsUser Or Main.IsDev Or Main.IsEssj Or Main.IsSupport Then
                    Dim rwMedicare As DataRow

                    Dim fr As New FrShowMsg(sFileFullName, "", False)
                    Main.RF.RunModal(fr)
                    fr.Dispose()
                    fr = Nothing

                    rwMedicare = Main.DM.Medicare.GetRowById(CmMedicare.Value)
                    If Not rwMedicare Is Nothing Then
                        Main.RunBrowser(CStr(rwMedicare("WEBURL")).Trim)
                    End If
                End If

                If ChDebug.Checked Then
                    Process.Start("notepad.exe", sFileFullName)
                End If

            End If

            'clean up'
            sfd.Dispose()
            sfd = Nothing

            'update claims proccessed flag'
            Main.WaitShow()
            ' The upload runs before marking. Upload errors are caught inside
            ' AutoUpload837IfActive, so the claims are still marked as processed when the upload
            ' fails, because the file itself was written.
            If IsClaimsExported Then
                AutoUpload837IfActive(sFileFullName)
                MarkClaimsAsProcessed(IdClaims)
            End If
            Main.WaitDelete()
        End If

        ' Run reloads with the current criteria, so claims just marked drop out of Bill mode. It
        ' also runs when the user cancelled or nothing was exported.
        Run()

    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Search is the only action that loads the grid. The hint is refreshed afterwards so it
    ''' reflects the new row count.
    ''' </summary>
    Private Sub BtSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSearch.Click
        Main.WaitShow()
        Run()
        UpdateResultsShell()
        Main.WaitDelete()
    End Sub

    Private Sub CmProvider_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmProvider.SelectedIndexChanged
        ClearGridClaims()
    End Sub

    ''' <summary>
    ''' A clearinghouse change saves the choice as the default for next time and refreshes the SFTP
    ''' buttons; it does not clear the grid.
    ''' </summary>
    Private Sub CmMedicare_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmMedicare.SelectedIndexChanged
        SaveLastClearinghouseSelection()
        UpdateSftpButtons()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the radio button being unchecked and for the one being
    ''' checked. Acting only on the checked one clears the grid once per switch.
    ''' </summary>
    Private Sub RbBill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbBill.CheckedChanged
        If RbBill.Checked Then
            ClearGridClaims()
        End If
    End Sub

    Private Sub RbReporcess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbReporcess.CheckedChanged
        If RbReporcess.Checked Then
            ClearGridClaims()
        End If
    End Sub

    Private Sub RbClosed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbClosed.CheckedChanged
        If RbClosed.Checked Then
            ClearGridClaims()
        End If
    End Sub

    Private Sub CmBillTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBillTo.SelectedIndexChanged
        ClearGridClaims()
    End Sub

    Private Sub CmType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmType.SelectedIndexChanged
        ClearGridClaims()
    End Sub

    ''' <summary>
    ''' Closes the wait indicator and lays out the controls again once the form has its final size
    ''' on screen.
    ''' </summary>
    Private Sub FrBill_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Main.WaitDelete()
        ApplyModernLayout()
    End Sub

    Private Sub BsLabel3_Click(sender As Object, e As EventArgs) Handles BsLabel3.Click

    End Sub
End Class
