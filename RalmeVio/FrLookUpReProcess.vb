' Shows claim rows from one or two DataViews in tabbed, multi-select grids and reports the user's
' choice back through DialogResult. The constructor stores the views, grid styles, mode flag and
' starting insurance type, then calls InitializeComponent and FormNew. FormNew creates the tab
' control, builds the header and card panels in code, fills the tabs and lays everything out with
' RePos. RePos returns early until LoadTabPages sets IsLoaded, and it resizes the tab control and
' grids only after IsGridFilled is set. The print, secondary, close and toggle buttons each set a
' distinct DialogResult before closing, and changing the insurance type sets one without calling
' Close.
Partial Public Class FrLookUpReProcess
    Inherits bsFormRf

    ''' <summary>
    ''' Read by SetControls to choose which of the two toggle buttons is shown.
    ''' </summary>
    Public IsShowClaimsClosed As Boolean
    ''' <summary>
    ''' dvData1 always feeds the CMS-1500 tab; dvData2 may be Nothing, and then only that first tab
    ''' is built.
    ''' </summary>
    Private dvData1, dvData2 As DataView
    ''' <summary>
    ''' Passed to InitializeColumns for the matching grid; BtPrint sets their IsSelected flags to
    ''' mark which view the Ignore result refers to.
    ''' </summary>
    Private GridStyle1, GridStyle2 As bsDataGrid.bsBrowseInfo
#Region " Vars "
    Private startrowindex As Integer = -1

    ''' <summary>
    ''' WithEvents so Tab_SelectedIndexChanged can handle its tab switches; created in FormNew, not
    ''' by the designer.
    ''' </summary>
    Private WithEvents TbClaims As TbEBClaims
    ''' <summary>
    ''' Set at the end of LoadTabPages; until then RePos leaves the tab control and grids at their
    ''' FormNew bounds.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    ''' <summary>
    ''' Starting index for CmInsType, where 0 to 3 are Primary, Secondary, Tertiary and Independent
    ''' in the order FormNew adds them.
    ''' </summary>
    Private typeIndex As Integer
    ''' <summary>
    ''' These panels and labels are built by BuildModernShell and positioned only by RePos.
    ''' </summary>
    Private PnHeader As System.Windows.Forms.Panel
    Private LbHeaderTitle As System.Windows.Forms.Label
    Private WithEvents BtHeaderClose As System.Windows.Forms.Button
    Private PnCriteria As System.Windows.Forms.Panel
    Private PnOperation As System.Windows.Forms.Panel
    Private LbCriteriaTitle As System.Windows.Forms.Label
    Private LbOperationTitle As System.Windows.Forms.Label
    Private LbBillTo As System.Windows.Forms.Label
    Private LbResultsTitle As System.Windows.Forms.Label
    Private PnResults As System.Windows.Forms.Panel
#End Region

#Region " New "

    Public Sub New()
        MyBase.New()
        _New()
    End Sub

    ''' <summary>
    ''' The fields must be assigned before _New runs, because FormNew and LoadTabPages read dvData1,
    ''' dvData2, the grid styles and typeIndex.
    ''' </summary>
    Public Sub New(ByVal caption As String, ByRef dt1 As DataView, ByRef dt2 As DataView, _
                ByRef GrSt1 As bsDataGrid.bsBrowseInfo, ByRef GrSt2 As bsDataGrid.bsBrowseInfo, ByVal lIsShowClaimsClosed As Boolean, ByVal typeIndex As Integer)
        MyBase.New()
        Me.typeIndex = typeIndex
        dvData1 = dt1
        dvData2 = dt2
        GridStyle1 = GrSt1
        GridStyle2 = GrSt2
        Me.Text = caption
        Me.IsShowClaimsClosed = lIsShowClaimsClosed
        _New()
    End Sub

    
    ''' <summary>
    ''' Designer controls must exist before FormNew touches CmInsType, BtPrint and the other
    ''' buttons.
    ''' </summary>
    Private Sub _New()
        InitializeComponent()
        FormNew()
    End Sub

#End Region

#Region " Form Layout "
    ''' <summary>
    ''' The wait cursor set here is reset to the default in FormShown.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        Me.SetSize(800, 640, 665, 220)
        Me.PcUgol.Image = Main.IC.Ugol
        Me.Left = Me.Left + Main.GetRandPos()
        Me.Top = Me.Top + Main.GetRandPos()
        ' This item order must match the cases in CmInsType_SelectedIndexChanged and the typeIndex
        ' values the caller passes.
        CmInsType.Items.Clear()
        CmInsType.Items.Add("Primary")
        CmInsType.Items.Add("Secondary")
        CmInsType.Items.Add("Tertiary")
        CmInsType.Items.Add("Independent")
        CmInsType.SelectedIndex = typeIndex
        ' These bounds hold only until RePos runs with IsGridFilled set, which replaces them with
        ' bounds inside PnResults.
        TbClaims = New TbEBClaims
        TbClaims.TabIndex = 0
        TbClaims.Left = 10
        TbClaims.Top = 75
        TbClaims.Width = 360
        TbClaims.Height = 343
        TbClaims.BringToFront()
        Me.Controls.Add(TbClaims)
        Me.Controls.SetChildIndex(Me.TbClaims, 0)
        ' BuildModernShell must run before RePos, which dereferences the panels; LoadTabPages sets
        ' IsLoaded, without which RePos returns at once.
        BuildModernShell()
        LoadTabPages()
        SetControls()
        RePos()
        Me.ResumeLayout(False)
        Main.WaitDelete()
    End Sub

    ''' <summary>
    ''' The Nothing check on PnHeader makes a repeated call a no-op, so the panels are never added
    ''' twice.
    ''' </summary>
    Private Sub BuildModernShell()
        If PnHeader IsNot Nothing Then Return
        Me.BackColor = System.Drawing.Color.FromArgb(232, 240, 251)

        PnHeader = New System.Windows.Forms.Panel()
        PnHeader.BackColor = System.Drawing.Color.FromArgb(38, 101, 176)
        Me.Controls.Add(PnHeader)
        Me.Controls.SetChildIndex(PnHeader, 0)

        LbHeaderTitle = New System.Windows.Forms.Label()
        LbHeaderTitle.AutoSize = True
        LbHeaderTitle.BackColor = System.Drawing.Color.Transparent
        LbHeaderTitle.ForeColor = System.Drawing.Color.White
        LbHeaderTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        LbHeaderTitle.Text = "Paper Billing"
        PnHeader.Controls.Add(LbHeaderTitle)

        BtHeaderClose = New System.Windows.Forms.Button()
        BtHeaderClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        BtHeaderClose.FlatAppearance.BorderSize = 0
        BtHeaderClose.BackColor = System.Drawing.Color.FromArgb(71, 129, 198)
        BtHeaderClose.ForeColor = System.Drawing.Color.White
        BtHeaderClose.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular)
        BtHeaderClose.Text = "x"
        PnHeader.Controls.Add(BtHeaderClose)

        PnCriteria = New System.Windows.Forms.Panel()
        PnCriteria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PnCriteria.BackColor = System.Drawing.Color.White
        Me.Controls.Add(PnCriteria)
        Me.Controls.SetChildIndex(PnCriteria, 0)

        LbCriteriaTitle = New System.Windows.Forms.Label()
        LbCriteriaTitle.AutoSize = True
        LbCriteriaTitle.BackColor = System.Drawing.Color.White
        LbCriteriaTitle.ForeColor = System.Drawing.Color.FromArgb(90, 122, 170)
        LbCriteriaTitle.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        LbCriteriaTitle.Text = "BILL CRITERIA"
        PnCriteria.Controls.Add(LbCriteriaTitle)

        LbBillTo = New System.Windows.Forms.Label()
        LbBillTo.AutoSize = True
        LbBillTo.BackColor = System.Drawing.Color.White
        LbBillTo.ForeColor = System.Drawing.Color.FromArgb(90, 122, 170)
        LbBillTo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        LbBillTo.Text = "BILL TO"
        PnCriteria.Controls.Add(LbBillTo)

        PnOperation = New System.Windows.Forms.Panel()
        PnOperation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PnOperation.BackColor = System.Drawing.Color.White
        Me.Controls.Add(PnOperation)
        Me.Controls.SetChildIndex(PnOperation, 0)

        LbOperationTitle = New System.Windows.Forms.Label()
        LbOperationTitle.AutoSize = True
        LbOperationTitle.BackColor = System.Drawing.Color.White
        LbOperationTitle.ForeColor = System.Drawing.Color.FromArgb(90, 122, 170)
        LbOperationTitle.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        LbOperationTitle.Text = "OPERATION"
        PnOperation.Controls.Add(LbOperationTitle)

        PnResults = New System.Windows.Forms.Panel()
        PnResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PnResults.BackColor = System.Drawing.Color.White
        Me.Controls.Add(PnResults)
        Me.Controls.SetChildIndex(PnResults, 0)

        LbResultsTitle = New System.Windows.Forms.Label()
        LbResultsTitle.AutoSize = True
        LbResultsTitle.BackColor = System.Drawing.Color.White
        LbResultsTitle.ForeColor = System.Drawing.Color.FromArgb(90, 122, 170)
        LbResultsTitle.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
        LbResultsTitle.Text = "CLAIMS RESULTS"
        PnResults.Controls.Add(LbResultsTitle)

        ' The designer label and corner image are hidden, and the new header and card titles take
        ' their place.
        BsLabel1.Text = "Insurance Type"
        BsLabel1.Visible = False
        PcUgol.Visible = False
        BtPrint.Text = "Print Claims"
    End Sub

    ''' <summary>
    ''' Delegating to BtClose makes the header button close with Cancel exactly like the footer
    ''' button.
    ''' </summary>
    Private Sub BtHeaderClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtHeaderClose.Click
        BtClose.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores the cursor set in FormNew, puts keyboard focus on the first tab's grid and runs
    ''' layout again once the form is on screen.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Main.WaitDelete()
        If TbClaims.TabCount > 0 Then
            Dim page As TpEBClaims = TbClaims.TabPages(0)
            page.Grid1.Focus()
            page.Grid1.Select()
        End If
        RePos()
    End Sub

    ''' <summary>
    ''' Only one toggle button is ever visible, and both close with Retry, so that result always
    ''' means switching away from the current mode.
    ''' </summary>
    Private Sub SetControls()
        If Me.IsShowClaimsClosed Then
            BtClaimsClosed.Visible = False
            BtClaimsOpened.Visible = True
        Else
            BtClaimsClosed.Visible = True
            BtClaimsOpened.Visible = False
        End If
    End Sub

#End Region
#Region " Events "
    ''' <summary>
    ''' Maps the selected type to a DialogResult without closing: choosing Tertiary (index 2) gives
    ''' No. Assigning DialogResult on a form shown with ShowDialog closes it.
    ''' </summary>
    Private Sub CmInsType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmInsType.SelectedIndexChanged
        Select Case CmInsType.SelectedIndex
            Case 0
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            Case 1
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Case 2
                Me.DialogResult = Windows.Forms.DialogResult.No
            Case 3
                Me.DialogResult = Windows.Forms.DialogResult.OK
        End Select
    End Sub

    ''' <summary>
    ''' The branch is chosen by the active tab: tab 0 checks dvData1, and tab 1, which exists only
    ''' when dvData2 was given, checks dvData2. If no row is selected, a message appears and the
    ''' form stays open.
    ''' </summary>
    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click

        If TbClaims.SelectedIndex = 0 Then
            GridStyle1.IsSelected = True
            If GridStyle2 IsNot Nothing Then
                GridStyle2.IsSelected = False
            End If
            If Main.DM.IsSomeSelected(dvData1) Then
                Me.DialogResult = Windows.Forms.DialogResult.Ignore
                Me.Close()
            Else
                MessageBox.Show("Please select Claims for reprocess.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        If TbClaims.SelectedIndex = 1 Then
            GridStyle1.IsSelected = False
            GridStyle2.IsSelected = True
            If Main.DM.IsSomeSelected(dvData2) Then
                Me.DialogResult = Windows.Forms.DialogResult.Ignore
                Me.Close()
            Else
                MessageBox.Show("Please select Claims for reprocess.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks all rows of the visible tab's grid only; the other tab's selection is unchanged.
    ''' </summary>
    Private Sub BtCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Dim page As TpEBClaims = TbClaims.SelectedTab
        page.Grid1.CheckAll()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Closes with Yes, the same result that choosing Secondary in CmInsType sets.
    ''' </summary>
    Private Sub BtSecondary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSecondary.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes with Retry; SetControls makes this button visible only while IsShowClaimsClosed is
    ''' true.
    ''' </summary>
    Private Sub BtClaimsOpened_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClaimsOpened.Click
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes with Retry; SetControls makes this button visible only while IsShowClaimsClosed is
    ''' false.
    ''' </summary>
    Private Sub BtClaimsClosed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClaimsClosed.Click
        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves keyboard focus to the grid of the newly shown tab, so keys act on that grid at once.
    ''' </summary>
    Private Sub Tab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbClaims.SelectedIndexChanged
        Dim page As TpEBClaims = TbClaims.SelectedTab
        page.Grid1.Focus()
        page.Grid1.Select()
    End Sub

    ''' <summary>
    ''' Clears the tabs and builds the CMS-1500 page every time, plus the UB-04 page when dvData2 is
    ''' not Nothing. Each grid is the page's first control, which RePos relies on.
    ''' </summary>
    Private Sub LoadTabPages()
        Dim g As bsDataGrid

        TbClaims.TabPages.Clear()

        Dim page As TpEBClaims = New TpEBClaims
        page.Text = "CMS-1500"
        page.Tag = "CMS-1500"

        g = New bsDataGrid
        g.Left = 5
        g.Top = 5
        ' With the FormNew size of 360 by 343, the grid starts at 340 by 308; RePos later resizes
        ' it to fit PnResults.
        g.Width = TbClaims.Width - 20
        g.Height = TbClaims.Height - 35
        g.TabIndex = 1
        ' The table style's MappingName must equal the bound table's name, or the DataGrid will
        ' not apply the style's columns.
        g.TableStyles(0).MappingName = dvData1.Table.TableName
        g.InitializeColumns(GridStyle1)
        g.ReadOnly = True
        g.CaptionVisible = False
        g.IsUseShiftSelectMode = True
        g.IsUseSelectMode = True
        g.DataSource = dvData1
        g.SelectRow(0)
        page.Controls.Add(g)
        page.Controls.SetChildIndex(g, 0)
        page.Grid1 = g

        TbClaims.TabPages.Add(page)

        If dvData2 IsNot Nothing Then
            page = New TpEBClaims
            page.Text = "UB-04"
            page.Tag = "UB-04"
            g = New bsDataGrid
            g.Left = 5
            g.Top = 5
            g.Width = TbClaims.Width - 20
            g.Height = TbClaims.Height - 35
            g.TabIndex = 1
            g.TableStyles(0).MappingName = dvData2.Table.TableName
            g.InitializeColumns(GridStyle2)
            g.ReadOnly = True
            g.CaptionVisible = False
            g.IsUseShiftSelectMode = True
            g.IsUseSelectMode = True
            g.DataSource = dvData2
            g.SelectRow(0)
            page.Controls.Add(g)
            page.Controls.SetChildIndex(g, 0)
            page.Grid1 = g
            TbClaims.TabPages.Add(page)
        End If
        IsGridFilled = True
        ' IsLoaded comes from the base form; setting it here lets the RePos calls in FormNew,
        ' Resize and Shown do their work.
        IsLoaded = True
    End Sub
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub


    Public Overrides Sub RePos()
        If Not IsLoaded Then
            Return
        End If
        Me.SuspendLayout()

        Dim headerHeight As Integer = 56
        Dim margin As Integer = 12
        Dim rightPanelTop As Integer = headerHeight + 12
        Dim gap As Integer = 12
        ' Splits the width between the two top cards. For a client width of 801: (801 - 24 - 12) /
        ' 2 = 382.5, which CInt rounds to 382, so the right card gets 801 - 24 - 382 - 12 = 383.
        Dim leftPanelWidth As Integer = CInt((Me.ClientSize.Width - (margin * 2) - gap) / 2.0R)
        Dim rightPanelWidth As Integer = Me.ClientSize.Width - (margin * 2) - leftPanelWidth - gap
        Dim topHeight As Integer = 132
        ' Footer buttons sit with their bottoms 12 pixels above the client area's bottom edge.
        Dim footerTop As Integer = Me.ClientSize.Height - Me.BtClose.Height - 12
        Dim x As Integer = margin

        PnHeader.SetBounds(0, 0, Me.ClientSize.Width, headerHeight)
        LbHeaderTitle.Location = New System.Drawing.Point(18, 15)
        BtHeaderClose.SetBounds(PnHeader.Width - 42, 12, 28, 28)

        PnCriteria.SetBounds(margin, rightPanelTop, leftPanelWidth, topHeight)
        LbCriteriaTitle.Location = New System.Drawing.Point(14, 10)
        LbBillTo.Location = New System.Drawing.Point(14, 34)
        CmInsType.SetBounds(14, 58, PnCriteria.Width - 28, 24)

        PnOperation.SetBounds(PnCriteria.Right + gap, rightPanelTop, rightPanelWidth, topHeight)
        LbOperationTitle.Location = New System.Drawing.Point(14, 10)
        ' Moves designer controls into PnOperation, so the coordinates set next are relative to
        ' that panel.
        ChRecordTransaction.Parent = PnOperation
        BtClaimsOpened.Parent = PnOperation
        BtClaimsClosed.Parent = PnOperation

        BtClaimsOpened.SetBounds(14, 44, 110, 29)
        BtClaimsClosed.SetBounds(130, 44, 110, 29)
        ChRecordTransaction.Location = New System.Drawing.Point(14, 92)

        Me.BtPrint.Left = margin
        Me.BtPrint.Top = footerTop
        ' x advances by each button's width plus 5, so BtCheckAll and BtSecondary follow BtPrint
        ' in a row.
        x += Me.BtPrint.Width + 5
        Me.BtCheckAll.Left = x
        Me.BtCheckAll.Top = footerTop
        x += Me.BtCheckAll.Width + 5
        Me.BtSecondary.Left = x
        Me.BtSecondary.Top = footerTop
        If Me.BtSecondary.Visible = True Then
            x += Me.BtSecondary.Width + 5
        End If

        Me.BtClose.Left = Me.ClientSize.Width - Me.BtClose.Width - margin
        Me.BtClose.Top = footerTop
        ' Leaves a 12-pixel gap above and below the results card. With PnCriteria.Bottom = 68 +
        ' 132 = 200 and footerTop = 559, the card spans 212 to 547.
        PnResults.SetBounds(margin, PnCriteria.Bottom + 12, Me.ClientSize.Width - (margin * 2), footerTop - (PnCriteria.Bottom + 24))
        LbResultsTitle.Location = New System.Drawing.Point(14, 10)

        If IsGridFilled Then
            Me.TbClaims.Left = PnResults.Left + 8
            Me.TbClaims.Top = PnResults.Top + 28
            Me.TbClaims.Width = PnResults.Width - 16
            Me.TbClaims.Height = PnResults.Height - 36
            For i As Integer = 0 To TbClaims.TabPages.Count - 1
                ' Controls(0) is the grid, because LoadTabPages adds it with child index 0; the
                ' CType below relies on this.
                Me.TbClaims.TabPages(i).Controls(0).Left = 5
                Me.TbClaims.TabPages(i).Controls(0).Top = 5
                Me.TbClaims.TabPages(i).Controls(0).Width = TbClaims.Width - 10
                Me.TbClaims.TabPages(i).Controls(0).Height = TbClaims.Height - 35
                CType(Me.TbClaims.TabPages(i).Controls(0), bsDataGrid).ResizeColumns()
            Next
        End If
        Me.ResumeLayout(False)
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
    End Sub

#End Region
End Class
