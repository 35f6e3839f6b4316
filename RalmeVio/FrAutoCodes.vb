' Manages claim templates stored in CLAIMSAUTOCODES and their service lines in
' CLAIMSAUTOCODESTRANSACT, in one of two layouts chosen at construction. In the legacy layout the
' designer tabs show three grids bound to dv1, dv2 and dv3, and Add and Edit open separate editor
' forms. Otherwise ApplyVisitTemplatesLayout hides the tabs, builds a template list with a detail
' panel and fixes the hidden tab at 1, so ReLoadData keeps refreshing dv2, the view the list
' reads. CurrentTemplateId and IsNewVisitTemplateMode then decide whether Save inserts a template
' and whether Add Line stages lines in the grid or writes them at once.
Partial Public Class FrAutoCodes
    Inherits RalmeVio.bsFormCloseOnly

    ''' <summary>
    ''' Templates flagged neither UB04 nor ICD10, loaded by LoadData1 and bound to GridCMS_ICD9.
    ''' </summary>
    Private dv1 As DataView
    ''' <summary>
    ''' Non-UB04 ICD10 templates from LoadData2; besides feeding GridCMS_ICD10 it is the only source
    ''' for the visit template list, FindTemplateRow and the copy-name check in TemplateNameExists.
    ''' </summary>
    Private dv2 As DataView
    ''' <summary>
    ''' UB04 templates from LoadData3, bound to GridUB_ICD10.
    ''' </summary>
    Private dv3 As DataView
    Private dv4 As DataView
    ''' <summary>
    ''' These panels and controls are created in code by ApplyVisitTemplatesLayout and
    ''' BuildTemplateDetailControls, so in the legacy UB04 layout they stay Nothing; several methods
    ''' test for Nothing before touching them.
    ''' </summary>
    Private PnlVisitHeader As Panel
    Private PnlTemplateList As Panel
    Private PnlTemplateDetail As Panel
    Private TxTemplateSearch As TextBox
    Private LstTemplates As ListBox
    Private TxTemplateName As TextBox
    Private TxShortcutCode As TextBox
    Private TxDescription As TextBox
    Private ChOverrideDiagnoses As CheckBox
    Private ChTelehealthTemplate As CheckBox
    Private TxDiagA As TextBox
    Private TxDiagB As TextBox
    Private TxDiagC As TextBox
    Private TxDiagD As TextBox
    Private TxDiagE As TextBox
    Private TxDiagF As TextBox
    Private GridServiceLines As DataGridView
    Private LbTotalChargeValue As Label
    Private BtNewTemplate As Button
    Private BtCopyTemplate As Button
    Private BtAddLine As Button
    Private BtSaveTemplate As bsBtSave
    Private BtCancelTemplate As bsBtCancel
    ''' <summary>
    ''' ID of the saved template shown in the detail panel; 0 means none is saved yet, which makes
    ''' Add Line stage lines in the grid instead of writing them to the database.
    ''' </summary>
    Private CurrentTemplateId As Integer = 0
    ''' <summary>
    ''' True from StartNewVisitTemplate until the next detail load or clear; it gives the footer
    ''' button the Save caption and makes its click insert the template rather than just close the
    ''' form.
    ''' </summary>
    Private IsNewVisitTemplateMode As Boolean = False
    ''' <summary>
    ''' Read by FormNew to keep the designer tab layout and skip building the visit template view.
    ''' </summary>
    Private OpenLegacyUb04Templates As Boolean = False

    ''' <summary>
    ''' The flag is stored before InitializeComponent and FormNew run, because FormNew branches on
    ''' it.
    ''' </summary>
    Public Sub New(Optional ByVal showLegacyUb04Templates As Boolean = False)
        OpenLegacyUb04Templates = showLegacyUb04Templates

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FormNew()
    End Sub

    ''' <summary>
    ''' Loads all three views, binding each grid only when its query returned a view, then either
    ''' keeps the tab layout on the UB04 tab or switches to the code-built visit template view.
    ''' </summary>
    Private Sub FormNew()
        'INIT GRID 1
        'LoadData1
        If Me.LoadData1() = True Then
            Me.Grid1Init()
        End If

        ' INIT GRID 2
        'LoadData2
        If Me.LoadData2() = True Then
            Me.Grid2Init()
        End If

        'LoadData3
        If Me.LoadData3() = True Then
            Me.Grid3Init()
        End If

        ' The legacy path returns before ApplyVisitTemplatesLayout, so PnlTemplateList stays
        ' Nothing and the Add, Edit and Delete handlers fall back to routing by tab index.
        If OpenLegacyUb04Templates Then
            Text = "UB04 Visit Templates"
            BsTabControl1.SelectedIndex = 2
            Return
        End If

        ' The layout has to exist first: PopulateTemplateList returns at once while LstTemplates
        ' is Nothing.
        ApplyVisitTemplatesLayout()
        PopulateTemplateList()
    End Sub

    Private Function LoadData1() As Boolean
        ' One row per template: each of the six diagnosis links is left-joined and turned into ''
        ' when missing, and COUNT(ACT.ID) over the left-joined service lines yields 0 for a
        ' template without lines, since null IDs are not counted.
        dv1 = Main.DM.GetData("SELECT AC.ID as ID, AC.NAME AS NAME, " & _
        "IFNULL(D1.CODE,'') AS D1CODE  , " & _
        "IFNULL(D2.CODE,'') AS D2CODE  , " & _
        "IFNULL(D3.CODE,'') AS D3CODE  , " & _
        "IFNULL(D4.CODE,'') AS D4CODE  , " & _
        "IFNULL(D5.CODE,'') AS D5CODE  , " & _
        "IFNULL(D6.CODE,'') AS D6CODE , " & _
        "COUNT(ACT.ID) as PROCCOUNT , " & _
        "AC.TOTALCHARG FROM CLAIMSAUTOCODES AC " & _
        "LEFT JOIN DIAGNOS D1 ON D1.ID = AC.IDDIAGNOS1 " & _
        "LEFT JOIN DIAGNOS D2 ON D2.ID = AC.IDDIAGNOS2 " & _
        "LEFT JOIN DIAGNOS D3 ON D3.ID = AC.IDDIAGNOS3 " & _
        "LEFT JOIN DIAGNOS D4 ON D4.ID = AC.IDDIAGNOS4 " & _
        "LEFT JOIN DIAGNOS D5 ON D5.ID = AC.IDDIAGNOS5 " & _
        "LEFT JOIN DIAGNOS D6 ON D6.ID = AC.IDDIAGNOS6 " & _
        "LEFT JOIN CLAIMSAUTOCODESTRANSACT ACT ON ACT.IDCLAIMSAUTOCODES = AC.ID " & _
        "WHERE NOT ISUB04 AND NOT ISICD10 " & _
        "GROUP BY AC.ID,ACT.IDCLAIMSAUTOCODES")

        ' Nothing tells FormNew to skip grid setup and tells ReLoadData to keep the previous data
        ' source.
        If (dv1 Is Nothing) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function LoadData2() As Boolean
        ' Same shape as LoadData1 but keeps ICD10 templates; SaveInlineTemplate writes ISICD10
        ' True and ISUB04 False, so templates saved from the visit view land in this view and
        ' therefore in the list.
        dv2 = Main.DM.GetData("SELECT AC.ID as ID, AC.NAME AS NAME, " & _
        "IFNULL(D1.CODE,'') AS D1CODE  , " & _
        "IFNULL(D2.CODE,'') AS D2CODE  , " & _
        "IFNULL(D3.CODE,'') AS D3CODE  , " & _
        "IFNULL(D4.CODE,'') AS D4CODE  , " & _
        "IFNULL(D5.CODE,'') AS D5CODE  , " & _
        "IFNULL(D6.CODE,'') AS D6CODE , " & _
        "COUNT(ACT.ID) as PROCCOUNT , " & _
        "AC.TOTALCHARG FROM CLAIMSAUTOCODES AC " & _
        "LEFT JOIN DIAGNOS D1 ON D1.ID = AC.IDDIAGNOS1 " & _
        "LEFT JOIN DIAGNOS D2 ON D2.ID = AC.IDDIAGNOS2 " & _
        "LEFT JOIN DIAGNOS D3 ON D3.ID = AC.IDDIAGNOS3 " & _
        "LEFT JOIN DIAGNOS D4 ON D4.ID = AC.IDDIAGNOS4 " & _
        "LEFT JOIN DIAGNOS D5 ON D5.ID = AC.IDDIAGNOS5 " & _
        "LEFT JOIN DIAGNOS D6 ON D6.ID = AC.IDDIAGNOS6 " & _
        "LEFT JOIN CLAIMSAUTOCODESTRANSACT ACT ON ACT.IDCLAIMSAUTOCODES = AC.ID " & _
        "WHERE NOT ISUB04 AND ISICD10 " & _
        "GROUP BY AC.ID,ACT.IDCLAIMSAUTOCODES")

        If (dv2 Is Nothing) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function LoadData3() As Boolean
        ' Only UB04 templates, carrying principal and admit diagnosis codes in place of the six
        ' numbered ones, with no service line count.
        dv3 = Main.DM.GetData("SELECT AC.ID,AC.NAME, IFNULL(D1.CODE,'') AS PRINDIAG, IFNULL(D2.CODE,'') AS ADMITDIAG, AC.TOTALCHARG FROM CLAIMSAUTOCODES AC " & _
        "LEFT JOIN DIAGNOS D1 ON D1.ID = AC.IDPRINCIPLEDIAG " & _
        "LEFT JOIN DIAGNOS D2 ON D2.ID = AC.IDADMITDIAG " & _
        "WHERE AC.ISUB04")

        If (dv3 Is Nothing) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub Grid1Init()
        ' Column keys must match the aliases in the LoadData1 SELECT; a renamed alias leaves its
        ' column empty.
        Me.GridCMS_ICD9.AddColumnId("ID")
        Me.GridCMS_ICD9.AddColumnText("NAME", "Name")
        Me.GridCMS_ICD9.AddColumnText("D1CODE", "Diag1", 60)
        Me.GridCMS_ICD9.AddColumnText("D2CODE", "Diag2", 60)
        Me.GridCMS_ICD9.AddColumnText("D3CODE", "Diag3", 60)
        Me.GridCMS_ICD9.AddColumnText("D4CODE", "Diag4", 60)
        Me.GridCMS_ICD9.AddColumnText("D5CODE", "Diag5", 60)
        Me.GridCMS_ICD9.AddColumnText("D6CODE", "Diag6", 60)
        Me.GridCMS_ICD9.AddColumnText("PROCCOUNT", "Count", 60)
        Me.GridCMS_ICD9.AddColumnText("TOTALCHARG", "Charge", 120)
        Me.GridCMS_ICD9.DataSource = Me.dv1

        ' Preselects the first row only when the view produced rows.
        If (Me.GridCMS_ICD9.Rows.Count > 0) Then Me.GridCMS_ICD9.Rows(0).Selected = True
    End Sub

    Private Sub Grid2Init()
        Me.GridCMS_ICD10.AddColumnId("ID")
        Me.GridCMS_ICD10.AddColumnText("NAME", "Name")
        Me.GridCMS_ICD10.AddColumnText("D1CODE", "Diag1", 60)
        Me.GridCMS_ICD10.AddColumnText("D2CODE", "Diag2", 60)
        Me.GridCMS_ICD10.AddColumnText("D3CODE", "Diag3", 60)
        Me.GridCMS_ICD10.AddColumnText("D4CODE", "Diag4", 60)
        Me.GridCMS_ICD10.AddColumnText("D5CODE", "Diag5", 60)
        Me.GridCMS_ICD10.AddColumnText("D6CODE", "Diag6", 60)
        Me.GridCMS_ICD10.AddColumnText("PROCCOUNT", "Count", 60)
        Me.GridCMS_ICD10.AddColumnText("TOTALCHARG", "Charge", 120)
        Me.GridCMS_ICD10.DataSource = Me.dv2

        If (Me.GridCMS_ICD10.Rows.Count > 0) Then Me.GridCMS_ICD10.Rows(0).Selected = True
    End Sub


    Private Sub Grid3Init()
        ' Column keys match the aliases PRINDIAG and ADMITDIAG from LoadData3.
        Me.GridUB_ICD10.AddColumnId("ID")
        Me.GridUB_ICD10.AddColumnText("NAME", "Name")
        Me.GridUB_ICD10.AddColumnText("PRINDIAG", "Principal Dx.", 100)
        Me.GridUB_ICD10.AddColumnText("ADMITDIAG", "Admit Dx.", 100)
        Me.GridUB_ICD10.AddColumnText("TOTALCHARG", "Charge", 120)
        Me.GridUB_ICD10.DataSource = Me.dv3

        ' An empty view has no row 0; the exception from indexing it is swallowed and nothing is
        ' selected.
        Try
            Me.GridUB_ICD10.Rows(0).Selected = True
        Catch ex As Exception

        End Try
    End Sub


    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        ' Returning Cancel lets the caller tell a plain close from an OK result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Also wired to BtNewTemplate; while the template list is visible it starts an unsaved
    ''' template in the detail panel instead of opening an editor form.
    ''' </summary>
    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        If (Not PnlTemplateList Is Nothing AndAlso PnlTemplateList.Visible) Then
            Me.StartNewVisitTemplate()
            Return
        End If

        ' In the tab layout the tab index picks the editor: FrAutoCodeEdit with False for tab 0,
        ' with True for tab 1, FrAutoCodesEditUB for tab 2, each given ID 0; the grids reload only
        ' when the editor returns OK.
        Select Case BsTabControl1.SelectedIndex
            Case 0
                Dim form As New FrAutoCodeEdit(0, False)
                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then Me.ReLoadData()
                form.Dispose()

            Case 1
                Dim form As New FrAutoCodeEdit(0, True)
                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then Me.ReLoadData()
                form.Dispose()

            Case 2
                Dim form As New FrAutoCodesEditUB(0)
                If (form.ShowDialog() = Windows.Forms.DialogResult.OK) Then Me.ReLoadData()
                form.Dispose()
                form = Nothing

            Case 3

        End Select
    End Sub

    ''' <summary>
    ''' Refreshes only the view behind the active tab and restores the selection by row position,
    ''' not by ID. Example: with row 3 selected, row 3 is selected again after the reload, whichever
    ''' template now sits there.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        Dim selected As Integer = 0

        Select Case Me.BsTabControl1.SelectedIndex
            Case 0

                selected = Me.GridCMS_ICD9.GetCurrentRowIndex

                ' A failed query leaves the grid bound to the old view.
                If (Me.LoadData1) Then
                    Me.GridCMS_ICD9.DataSource = Me.dv1
                End If

                Me.GridCMS_ICD9.SelectGridRow(selected)

            Case 1
                selected = Me.GridCMS_ICD10.GetCurrentRowIndex

                If (Me.LoadData2) Then
                    Me.GridCMS_ICD10.DataSource = Me.dv2
                End If

                Me.GridCMS_ICD10.SelectGridRow(selected)
            Case 2

                selected = Me.GridUB_ICD10.GetCurrentRowIndex

                If (Me.LoadData3) Then
                    Me.GridUB_ICD10.DataSource = Me.dv3
                End If

                Me.GridUB_ICD10.SelectGridRow(selected)

        End Select

        ' In the visit layout the hidden tab is fixed at 1, so the Case 1 branch has just
        ' refreshed dv2 and the list is rebuilt from it.
        If (Not PnlTemplateList Is Nothing) Then Me.PopulateTemplateList()
    End Sub


    ''' <summary>
    ''' In the visit layout BtEdit is hidden and this runs from a double-click on the list; it opens
    ''' the selected template in FrAutoCodeEdit with True and returns before the tab routing.
    ''' </summary>
    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        Dim id As Integer = 0

        If (Not PnlTemplateList Is Nothing AndAlso PnlTemplateList.Visible) Then
            id = Me.GetSelectedVisitTemplateId()
            If (id <> 0) Then
                Dim form As New FrAutoCodeEdit(id, True)
                If (form.ShowDialog() = Windows.Forms.DialogResult.OK) Then Me.ReLoadData()
                form.Dispose()
                form = Nothing
            End If
            Return
        End If

        ' Each tab reads the selected grid ID and stops when it is 0, meaning no row is selected.
        Select Case BsTabControl1.SelectedIndex
            Case 0
                id = Me.GridCMS_ICD9.GetSelectedId
                If (id = 0) Then Exit Sub
                Dim form As New FrAutoCodeEdit(id, False)
                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then Me.ReLoadData()
                form.Dispose()

            Case 1
                id = Me.GridCMS_ICD10.GetSelectedId
                If (id = 0) Then Exit Sub
                Dim form As New FrAutoCodeEdit(id, True)
                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then Me.ReLoadData()
                form.Dispose()

            Case 2
                id = Me.GridUB_ICD10.GetSelectedId
                If (id = 0) Then Exit Sub
                Dim form As New FrAutoCodesEditUB(id)
                If (form.ShowDialog() = Windows.Forms.DialogResult.OK) Then Me.ReLoadData()
                form.Dispose()

            Case 3

        End Select
    End Sub


    ''' <summary>
    ''' The ID comes from the list in the visit layout or from the active tab's grid; 0 ends the
    ''' handler without a prompt.
    ''' </summary>
    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        Dim id As Integer = 0

        If (Not PnlTemplateList Is Nothing AndAlso PnlTemplateList.Visible) Then
            id = Me.GetSelectedVisitTemplateId()
        Else
            Select Case BsTabControl1.SelectedIndex
                Case 0
                    id = Me.GridCMS_ICD9.GetSelectedId

                Case 1
                    id = Me.GridCMS_ICD10.GetSelectedId

                Case 2
                    id = Me.GridUB_ICD10.GetSelectedId

                Case 3

            End Select
        End If

        If (id = 0) Then Exit Sub

        Dim res As Integer = MsgBox("Are you sure you want to delete this visit template?", MsgBoxStyle.YesNo)
        If (res = MsgBoxResult.No) Then Exit Sub
        ' The template row is removed first and then every service line pointing at its ID, so no
        ' CLAIMSAUTOCODESTRANSACT rows are left for the deleted template.
        Main.DM.AutoCodes.DeleteRowById(id)
        Main.DM.Execute("DELETE FROM CLAIMSAUTOCODESTRANSACT WHERE IDCLAIMSAUTOCODES = " + id.ToString)
        Me.ReLoadData()
    End Sub

    ''' <summary>
    ''' Rebuilds the form in code: hides the designer tabs and the Edit, Add and Close buttons, then
    ''' adds header, list, detail and footer panels. SuspendLayout keeps the many size and position
    ''' changes from each forcing a relayout, and ResumeLayout(False) restores layout without an
    ''' immediate pass.
    ''' </summary>
    Private Sub ApplyVisitTemplatesLayout()
        Me.SuspendLayout()
        Me.Text = "Visit Templates - formerly Auto Codes"
        Me.ClientSize = New Drawing.Size(620, 560)
        Me.BackColor = Color.FromArgb(238, 242, 247)

        Me.BsTabControl1.Visible = False
        ' Index 1 is the ICD10 tab; ReLoadData switches on this index, so fixing it here makes
        ' every reload refresh dv2, the view the template list is built from.
        Me.BsTabControl1.SelectedIndex = 1
        ' Editing is reached by double-clicking the list, which calls BtEdit_Click.
        Me.BtEdit.Visible = False

        PnlVisitHeader = New Panel
        PnlVisitHeader.Location = New Point(0, 0)
        PnlVisitHeader.Size = New Size(620, 78)
        PnlVisitHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PnlVisitHeader.BackColor = Color.FromArgb(246, 248, 251)

        Dim lbHeader As Label = New Label
        lbHeader.Location = New Point(14, 12)
        lbHeader.Size = New Size(310, 42)
        lbHeader.Text = "Visit Templates let you insert a full set of diagnosis codes, procedures, modifiers, units, and charges into a claim with a single click or shortcut code."
        lbHeader.ForeColor = Color.FromArgb(10, 57, 105)
        lbHeader.Font = New Font("Segoe UI", 8, FontStyle.Bold)

        ' BtNewTemplate takes BtAdd's place but reuses its handler, which sees the list visible
        ' and starts a new template.
        Me.BtAdd.Visible = False

        Me.BtNewTemplate = New Button
        Me.BtNewTemplate.Location = New Point(324, 20)
        Me.BtNewTemplate.Size = New Size(84, 32)
        Me.BtNewTemplate.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.BtNewTemplate.Text = "+ New" & vbCrLf & "Template"
        Me.BtNewTemplate.BackColor = Color.FromArgb(232, 250, 238)
        Me.BtNewTemplate.ForeColor = Color.FromArgb(0, 55, 110)
        Me.BtNewTemplate.Font = New Font("Segoe UI", 8, FontStyle.Regular)
        Me.BtNewTemplate.TextAlign = ContentAlignment.MiddleCenter
        Me.BtNewTemplate.FlatStyle = FlatStyle.Standard
        AddHandler Me.BtNewTemplate.Click, AddressOf Me.BtAdd_Click

        Me.BtCopyTemplate = New Button
        Me.BtCopyTemplate.Location = New Point(416, 20)
        Me.BtCopyTemplate.Size = New Size(84, 32)
        Me.BtCopyTemplate.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.BtCopyTemplate.Text = "Copy" & vbCrLf & "Template"
        ' Stays disabled until LoadVisitTemplateDetail shows a saved template; ClearTemplateDetail
        ' and StartNewVisitTemplate disable it again.
        Me.BtCopyTemplate.Enabled = False
        Me.BtCopyTemplate.BackColor = SystemColors.Control
        Me.BtCopyTemplate.ForeColor = Color.FromArgb(0, 55, 110)
        Me.BtCopyTemplate.Font = New Font("Segoe UI", 8, FontStyle.Regular)
        Me.BtCopyTemplate.TextAlign = ContentAlignment.MiddleCenter
        Me.BtCopyTemplate.FlatStyle = FlatStyle.Standard
        AddHandler Me.BtCopyTemplate.Click, AddressOf Me.BtCopyTemplate_Click

        PnlVisitHeader.Controls.Add(lbHeader)
        PnlVisitHeader.Controls.Add(Me.BtNewTemplate)
        PnlVisitHeader.Controls.Add(Me.BtCopyTemplate)

        PnlTemplateList = New Panel
        PnlTemplateList.Location = New Point(0, 78)
        PnlTemplateList.Size = New Size(168, 440)
        PnlTemplateList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        PnlTemplateList.BackColor = Color.White

        Dim lbList As Label = New Label
        lbList.Location = New Point(0, 0)
        lbList.Size = New Size(168, 24)
        lbList.BackColor = Color.FromArgb(31, 84, 148)
        lbList.ForeColor = Color.White
        lbList.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        lbList.Text = "  TEMPLATES"
        lbList.TextAlign = ContentAlignment.MiddleLeft

        Me.LstTemplates = New ListBox
        Me.LstTemplates.Location = New Point(0, 24)
        Me.LstTemplates.Size = New Size(168, 444)
        Me.LstTemplates.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.LstTemplates.BorderStyle = BorderStyle.None
        Me.LstTemplates.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        ' Owner drawing lets each item show the two text lines packed into DISPLAY; MeasureItem
        ' sets the row height and DrawItem paints the lines.
        Me.LstTemplates.DrawMode = DrawMode.OwnerDrawVariable
        AddHandler Me.LstTemplates.SelectedIndexChanged, AddressOf Me.LstTemplates_SelectedIndexChanged
        AddHandler Me.LstTemplates.DoubleClick, AddressOf Me.LstTemplates_DoubleClick
        AddHandler Me.LstTemplates.MeasureItem, AddressOf Me.LstTemplates_MeasureItem
        AddHandler Me.LstTemplates.DrawItem, AddressOf Me.LstTemplates_DrawItem

        PnlTemplateList.Controls.Add(lbList)
        PnlTemplateList.Controls.Add(Me.LstTemplates)

        PnlTemplateDetail = New Panel
        PnlTemplateDetail.Location = New Point(168, 78)
        PnlTemplateDetail.Size = New Size(452, 440)
        PnlTemplateDetail.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PnlTemplateDetail.BackColor = Color.FromArgb(238, 242, 247)

        ' Must run before the footer code below, because it is what creates BtSaveTemplate; until
        ' then that field is Nothing.
        Me.BuildTemplateDetailControls()

        ' The designer Delete button is restyled here and moved into the header panel further
        ' down.
        Me.BtDelete.Text = "Delete Template"
        Me.BtDelete.Size = New Size(106, 32)
        Me.BtDelete.Location = New Point(508, 20)
        Me.BtDelete.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.BtDelete.BackColor = Color.FromArgb(255, 245, 245)
        Me.BtDelete.Image = Nothing
        Me.BtDelete.TextAlign = ContentAlignment.MiddleCenter

        Dim pnlFooter As Panel = New Panel
        pnlFooter.Location = New Point(0, 518)
        pnlFooter.Size = New Size(620, 42)
        pnlFooter.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        pnlFooter.BackColor = Color.FromArgb(238, 242, 247)

        ' BtSaveTemplate was created in BuildTemplateDetailControls but never added there; it is
        ' placed here in the footer, with a footer-relative position replacing the one set
        ' earlier.
        Me.BtSaveTemplate.Location = New Point(405, 9)
        Me.BtSaveTemplate.Size = New Size(90, 25)
        Me.BtSaveTemplate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        pnlFooter.Controls.Add(Me.BtSaveTemplate)

        Me.BtCancelTemplate = New bsBtCancel()
        Me.BtCancelTemplate.Location = New Point(505, 9)
        Me.BtCancelTemplate.Size = New Size(90, 25)
        Me.BtCancelTemplate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        AddHandler Me.BtCancelTemplate.Click, AddressOf Me.BtCancelTemplate_Click
        pnlFooter.Controls.Add(Me.BtCancelTemplate)

        ' Closing is left to the footer Cancel button, which also returns Cancel.
        BtClose.Visible = False

        Me.Controls.Add(PnlVisitHeader)
        Me.Controls.Add(PnlTemplateList)
        Me.Controls.Add(PnlTemplateDetail)
        Me.Controls.Add(pnlFooter)

        ' Adding the designer button to PnlVisitHeader moves it out of its former parent.
        PnlVisitHeader.Controls.Add(Me.BtDelete)
        ' Each SetChildIndex(..., 0) puts that panel at the front of the z-order, so after the
        ' four calls pnlFooter is frontmost, then the detail, list and header panels, all ahead of
        ' the designer controls they overlap.
        Me.Controls.SetChildIndex(PnlVisitHeader, 0)
        Me.Controls.SetChildIndex(PnlTemplateList, 0)
        Me.Controls.SetChildIndex(PnlTemplateDetail, 0)
        Me.Controls.SetChildIndex(pnlFooter, 0)
        ' Keeps the Delete button above the header label and the other header buttons.
        Me.BtDelete.BringToFront()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Fills PnlTemplateDetail with three sections, identity, diagnosis codes and service lines,
    ''' and creates the Save button that ApplyVisitTemplatesLayout later moves to the footer.
    ''' </summary>
    Private Sub BuildTemplateDetailControls()
        Dim pnlIdentity As Panel = Me.CreateVisitSection("TEMPLATE IDENTITY", 12, 12, 428, 96)
        Me.TxTemplateName = Me.CreateTemplateTextBox(14, 45, 145)
        Me.TxShortcutCode = Me.CreateTemplateTextBox(169, 45, 90)
        Me.TxDescription = Me.CreateTemplateTextBox(270, 45, 145)

        ' Captions sit at y 28, directly above their boxes at y 45 in the same columns.
        Me.AddFieldLabel(pnlIdentity, "Template Name", 14, 28)
        Me.AddFieldLabel(pnlIdentity, "Shortcut Code", 169, 28)
        Me.AddFieldLabel(pnlIdentity, "Description / Notes", 270, 28)

        pnlIdentity.Controls.Add(Me.TxTemplateName)
        pnlIdentity.Controls.Add(Me.TxShortcutCode)
        pnlIdentity.Controls.Add(Me.TxDescription)

        Me.ChTelehealthTemplate = New CheckBox
        Me.ChTelehealthTemplate.Location = New Point(14, 70)
        Me.ChTelehealthTemplate.Size = New Size(180, 18)
        Me.ChTelehealthTemplate.Text = "Telehealth template"
        Me.ChTelehealthTemplate.BackColor = Color.Transparent
        pnlIdentity.Controls.Add(Me.ChTelehealthTemplate)

        Dim pnlDiagnosis As Panel = Me.CreateVisitSection("DIAGNOSIS CODES", 12, 122, 428, 100)

        Me.ChOverrideDiagnoses = New CheckBox
        Me.ChOverrideDiagnoses.Location = New Point(218, 5)
        Me.ChOverrideDiagnoses.Size = New Size(206, 18)
        Me.ChOverrideDiagnoses.Text = "Override patient default diagnosis"
        Me.ChOverrideDiagnoses.BackColor = Color.Transparent
        Me.ChOverrideDiagnoses.Enabled = True
        ' Controls(0) is the header label CreateVisitSection adds first, so the check box is
        ' placed inside the section's title bar.
        pnlDiagnosis.Controls(0).Controls.Add(Me.ChOverrideDiagnoses)

        ' Each box pairs with a letter badge on its left and a lookup button on its right at the
        ' same y.
        Me.TxDiagA = Me.CreateTemplateTextBox(35, 36, 124)
        Me.TxDiagB = Me.CreateTemplateTextBox(237, 36, 124)
        Me.TxDiagC = Me.CreateTemplateTextBox(35, 68, 124)
        Me.TxDiagD = Me.CreateTemplateTextBox(237, 68, 124)
        Me.TxDiagE = Me.CreateTemplateTextBox(35, 100, 145)
        Me.TxDiagF = Me.CreateTemplateTextBox(237, 100, 145)
        Me.TxDiagE.Visible = False
        Me.TxDiagF.Visible = False

        Me.AddDiagBadge(pnlDiagnosis, "A", 14, 36)
        Me.AddDiagBadge(pnlDiagnosis, "B", 216, 36)
        Me.AddDiagBadge(pnlDiagnosis, "C", 14, 68)
        Me.AddDiagBadge(pnlDiagnosis, "D", 216, 68)

        pnlDiagnosis.Controls.Add(Me.TxDiagA)
        pnlDiagnosis.Controls.Add(Me.TxDiagB)
        pnlDiagnosis.Controls.Add(Me.TxDiagC)
        pnlDiagnosis.Controls.Add(Me.TxDiagD)
        ' Each lookup button carries its text box in Tag, which DiagnosisTextBox_Click reads to
        ' know which box to fill.
        pnlDiagnosis.Controls.Add(Me.CreateDiagnosisLookupButton(Me.TxDiagA, 160, 36))
        pnlDiagnosis.Controls.Add(Me.CreateDiagnosisLookupButton(Me.TxDiagB, 362, 36))
        pnlDiagnosis.Controls.Add(Me.CreateDiagnosisLookupButton(Me.TxDiagC, 160, 68))
        pnlDiagnosis.Controls.Add(Me.CreateDiagnosisLookupButton(Me.TxDiagD, 362, 68))

        ' Leave checks a typed code against the diagnosis table; click and double-click both open
        ' the lookup dialog for that box.
        AddHandler Me.TxDiagA.Leave, AddressOf Me.DiagnosisTextBox_Leave
        AddHandler Me.TxDiagB.Leave, AddressOf Me.DiagnosisTextBox_Leave
        AddHandler Me.TxDiagC.Leave, AddressOf Me.DiagnosisTextBox_Leave
        AddHandler Me.TxDiagD.Leave, AddressOf Me.DiagnosisTextBox_Leave
        AddHandler Me.TxDiagA.Click, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagB.Click, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagC.Click, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagD.Click, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagA.DoubleClick, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagB.DoubleClick, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagC.DoubleClick, AddressOf Me.DiagnosisTextBox_Click
        AddHandler Me.TxDiagD.DoubleClick, AddressOf Me.DiagnosisTextBox_Click
        Me.ChOverrideDiagnoses.BringToFront()

        Dim pnlLines As Panel = Me.CreateVisitSection("SERVICE LINES", 12, 236, 428, 220)

        Me.LbTotalChargeValue = New Label
        Me.LbTotalChargeValue.Location = New Point(128, 8)
        Me.LbTotalChargeValue.Size = New Size(118, 18)
        Me.LbTotalChargeValue.TextAlign = ContentAlignment.MiddleRight
        Me.LbTotalChargeValue.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        Me.BtAddLine = New Button
        Me.BtAddLine.Location = New Point(340, 5)
        Me.BtAddLine.Size = New Size(84, 23)
        Me.BtAddLine.Text = "+ Add Line"
        Me.BtAddLine.Enabled = True
        Me.BtAddLine.BackColor = Color.FromArgb(232, 250, 238)
        AddHandler Me.BtAddLine.Click, AddressOf Me.BtAddLine_Click

        Me.GridServiceLines = New DataGridView
        Me.GridServiceLines.Location = New Point(0, 34)
        Me.GridServiceLines.Size = New Size(428, 184)
        Me.GridServiceLines.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' With row addition off and the grid read only, lines enter only through Add Line and its
        ' dialog.
        Me.GridServiceLines.AllowUserToAddRows = False
        Me.GridServiceLines.AllowUserToDeleteRows = False
        Me.GridServiceLines.AllowUserToResizeRows = False
        Me.GridServiceLines.BackgroundColor = Color.White
        Me.GridServiceLines.BorderStyle = BorderStyle.None
        Me.GridServiceLines.ReadOnly = True
        Me.GridServiceLines.RowHeadersVisible = False
        Me.GridServiceLines.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.GridServiceLines.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        pnlLines.Controls.Add(Me.LbTotalChargeValue)
        pnlLines.Controls.Add(Me.BtAddLine)
        pnlLines.Controls.Add(Me.GridServiceLines)
        ' Both were added after the section's header label, which puts them behind it in the
        ' z-order; BringToFront lifts them so they show over the title bar they overlap.
        Me.LbTotalChargeValue.BringToFront()
        Me.BtAddLine.BringToFront()

        ' Created here so SetTemplateCommitButtonText can switch its caption; the position set
        ' here is overwritten when ApplyVisitTemplatesLayout moves it to the footer.
        Me.BtSaveTemplate = New bsBtSave()
        Me.BtSaveTemplate.Location = New Point(325, 462)
        Me.BtSaveTemplate.Size = New Size(90, 25)
        Me.BtSaveTemplate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.BtSaveTemplate.Text = "&Save"
        AddHandler Me.BtSaveTemplate.Click, AddressOf Me.BtSaveTemplate_Click

        PnlTemplateDetail.Controls.Add(pnlIdentity)
        PnlTemplateDetail.Controls.Add(pnlDiagnosis)
        PnlTemplateDetail.Controls.Add(pnlLines)
    End Sub

    ''' <summary>
    ''' Returns a bordered white panel whose first child, index 0, is a 28-pixel title label;
    ''' callers rely on that index to put controls into the title bar, and content starts below y
    ''' 28.
    ''' </summary>
    Private Function CreateVisitSection(ByVal title As String, ByVal x As Integer, ByVal y As Integer, ByVal sectionWidth As Integer, ByVal sectionHeight As Integer) As Panel
        Dim sectionPanel As Panel = New Panel()
        sectionPanel.Location = New Point(x, y)
        sectionPanel.Size = New Size(sectionWidth, sectionHeight)
        sectionPanel.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        sectionPanel.BackColor = Color.White
        sectionPanel.BorderStyle = BorderStyle.FixedSingle

        Dim header As Label = New Label()
        header.Location = New Point(0, 0)
        header.Size = New Size(sectionWidth, 28)
        header.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        header.BackColor = Color.FromArgb(224, 232, 243)
        header.ForeColor = Color.FromArgb(0, 55, 110)
        header.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        header.Text = "  " + title
        header.TextAlign = ContentAlignment.MiddleLeft
        sectionPanel.Controls.Add(header)

        Return sectionPanel
    End Function

    ''' <summary>
    ''' Shared factory for the bold 20-pixel-high boxes; CreateTemplateTextBox builds on it and
    ''' turns read-only off.
    ''' </summary>
    Private Function CreateReadOnlyTextBox(ByVal x As Integer, ByVal y As Integer, ByVal boxWidth As Integer) As TextBox
        Dim tx As TextBox = New TextBox()
        tx.Location = New Point(x, y)
        tx.Size = New Size(boxWidth, 20)
        tx.ReadOnly = True
        tx.BackColor = Color.FromArgb(250, 252, 255)
        tx.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        Return tx
    End Function

    Private Function CreateTemplateTextBox(ByVal x As Integer, ByVal y As Integer, ByVal boxWidth As Integer) As TextBox
        Dim tx As TextBox = Me.CreateReadOnlyTextBox(x, y, boxWidth)
        tx.ReadOnly = False
        tx.BackColor = Color.FromArgb(250, 252, 255)
        Return tx
    End Function

    Private Sub AddFieldLabel(ByVal parentControl As Control, ByVal labelText As String, ByVal x As Integer, ByVal y As Integer)
        Dim lb As Label = New Label()
        lb.Location = New Point(x, y)
        lb.Size = New Size(130, 14)
        lb.Text = labelText
        lb.ForeColor = Color.FromArgb(54, 76, 104)
        lb.Font = New Font("Segoe UI", 7)
        parentControl.Controls.Add(lb)
    End Sub

    ''' <summary>
    ''' The letter matches the pointer letters shown in the service line Diag column and chosen in
    ''' the line dialog.
    ''' </summary>
    Private Sub AddDiagBadge(ByVal parentControl As Control, ByVal badgeText As String, ByVal x As Integer, ByVal y As Integer)
        Dim lb As Label = New Label()
        lb.Location = New Point(x, y)
        lb.Size = New Size(18, 20)
        lb.Text = badgeText
        lb.BackColor = Color.FromArgb(31, 84, 148)
        lb.ForeColor = Color.White
        lb.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        lb.TextAlign = ContentAlignment.MiddleCenter
        parentControl.Controls.Add(lb)
    End Sub

    ''' <summary>
    ''' The button shares DiagnosisTextBox_Click with the text boxes; because the sender here is the
    ''' button, the handler finds its box through Tag.
    ''' </summary>
    Private Function CreateDiagnosisLookupButton(ByVal target As TextBox, ByVal x As Integer, ByVal y As Integer) As Button
        Dim btn As Button = New Button()
        btn.Location = New Point(x, y)
        btn.Size = New Size(22, 20)
        btn.Text = "▼"
        btn.Tag = target
        btn.Font = New Font("Segoe UI", 7)
        btn.BackColor = Color.FromArgb(238, 242, 247)
        AddHandler btn.Click, AddressOf Me.DiagnosisTextBox_Click
        Return btn
    End Function

    ''' <summary>
    ''' Binds the list to a two-column ID/DISPLAY table built from dv2. DISPLAY joins two text lines
    ''' with vbCrLf, and LstTemplates_DrawItem splits on the same separator to draw a bold title and
    ''' a smaller second line, so both places must use vbCrLf.
    ''' </summary>
    Private Sub PopulateTemplateList()
        ' Does nothing in the legacy layout, where the list is never created.
        If (Me.LstTemplates Is Nothing) Then Return

        Dim dt As DataTable = New DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("DISPLAY", GetType(String))

        If (Not dv2 Is Nothing) Then
            For Each row As DataRowView In dv2
                Dim templateName As String = Me.RowViewText(row, "NAME")
                dt.Rows.Add(CInt(row("ID")), templateName + vbCrLf + "Code: " + templateName)
            Next
        End If

        ' The selection handler is detached while the data source and members are set, so
        ' selection changes raised during binding do not load a detail.
        RemoveHandler Me.LstTemplates.SelectedIndexChanged, AddressOf Me.LstTemplates_SelectedIndexChanged
        Me.LstTemplates.DataSource = dt
        Me.LstTemplates.DisplayMember = "DISPLAY"
        Me.LstTemplates.ValueMember = "ID"
        AddHandler Me.LstTemplates.SelectedIndexChanged, AddressOf Me.LstTemplates_SelectedIndexChanged

        ' Setting the index raises SelectedIndexChanged, which loads the first template's detail.
        ' When the index is already 0 no event is raised, so the detail is loaded directly.
        ' An empty list clears the panel instead.
        If (dt.Rows.Count > 0) Then
            If (Me.LstTemplates.SelectedIndex = 0) Then
                Me.LoadVisitTemplateDetail(Me.GetSelectedVisitTemplateId())
            Else
                Me.LstTemplates.SelectedIndex = 0
            End If
        Else
            Me.ClearTemplateDetail()
        End If
    End Sub

    ''' <summary>
    ''' Every selection change, including a cleared selection that yields ID 0, reloads or clears
    ''' the detail panel.
    ''' </summary>
    Private Sub LstTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LoadVisitTemplateDetail(Me.GetSelectedVisitTemplateId())
    End Sub

    ''' <summary>
    ''' Opens the full editor through BtEdit_Click, which sees the list visible and uses the
    ''' selected template's ID.
    ''' </summary>
    Private Sub LstTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.BtEdit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Fixed 40-pixel rows leave room for the title drawn at Top+6 and the second line at Top+22.
    ''' </summary>
    Private Sub LstTemplates_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        e.ItemHeight = 40
    End Sub

    Private Sub LstTemplates_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' e.Index is -1 when there is no item to draw, for example in an empty list.
        If (e.Index < 0) Then Return

        Dim list As ListBox = DirectCast(sender, ListBox)
        ' Items are DataRowView objects because the list is bound to a DataTable.
        Dim display As String = DirectCast(list.Items(e.Index), DataRowView)("DISPLAY").ToString()
        ' Splitting undoes the join in PopulateTemplateList: part 0 is the title, part 1 the code
        ' line, and a missing part draws as empty.
        Dim parts As String() = display.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim title As String = If(parts.Length > 0, parts(0), "")
        Dim code As String = If(parts.Length > 1, parts(1), "")
        ' Selected items get a dark blue background with white title and yellow code text; the
        ' rest are white with black and grey text.
        Dim isSelected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        Dim itemBackColor As Color = If(isSelected, Color.FromArgb(31, 84, 148), Color.White)
        Dim titleColor As Color = If(isSelected, Color.White, Color.Black)

        Using brush As SolidBrush = New SolidBrush(itemBackColor)
            e.Graphics.FillRectangle(brush, e.Bounds)
        End Using

        Using brush As SolidBrush = New SolidBrush(titleColor)
            Using titleFont As Font = New Font("Segoe UI", 8, FontStyle.Bold)
                e.Graphics.DrawString(title, titleFont, brush, e.Bounds.Left + 8, e.Bounds.Top + 6)
            End Using
        End Using

        Using brush As SolidBrush = New SolidBrush(If(isSelected, Color.FromArgb(255, 235, 145), Color.FromArgb(90, 90, 90)))
            Using codeFont As Font = New Font("Segoe UI", 7)
                e.Graphics.DrawString(code, codeFont, brush, e.Bounds.Left + 8, e.Bounds.Top + 22)
            End Using
        End Using

        ' Drawn last so the focus outline sits over the filled background.
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Returns 0 when there is no list, no selection, or a SelectedValue that will not convert to
    ''' an Integer; every caller treats 0 as nothing selected.
    ''' </summary>
    Private Function GetSelectedVisitTemplateId() As Integer
        If (Me.LstTemplates Is Nothing OrElse Me.LstTemplates.SelectedValue Is Nothing) Then Return 0

        Try
            Return CInt(Me.LstTemplates.SelectedValue)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Fills the detail panel for one saved template: name and diagnoses from its dv2 row, the two
    ''' flags from the full AutoCodes row, and the service lines from the database. ID 0, or an ID
    ''' missing from dv2, clears the panel instead.
    ''' </summary>
    Private Sub LoadVisitTemplateDetail(ByVal id As Integer)
        If (id = 0) Then
            Me.ClearTemplateDetail()
            Return
        End If

        ' State is switched to an existing, non-new template before the row lookup; the clear on a
        ' missing row resets it to ID 0.
        Me.CurrentTemplateId = id
        Me.IsNewVisitTemplateMode = False
        Me.SetCopyTemplateEnabled(True)
        ' The caption becomes OK, so the footer button closes rather than saves.
        Me.SetTemplateCommitButtonText()
        Dim selected As DataRowView = Me.FindTemplateRow(id)
        If (selected Is Nothing) Then
            Me.ClearTemplateDetail()
            Return
        End If

        Me.TxTemplateName.Text = Me.RowViewText(selected, "NAME")
        Me.TxShortcutCode.Text = Me.RowViewText(selected, "NAME")
        Me.TxDescription.Text = ""
        ' Blank codes show the grey placeholder through SetDiagnosisText, which GetDiagnosisId
        ' later reads as no diagnosis.
        Me.SetDiagnosisText(Me.TxDiagA, Me.RowViewText(selected, "D1CODE"))
        Me.SetDiagnosisText(Me.TxDiagB, Me.RowViewText(selected, "D2CODE"))
        Me.SetDiagnosisText(Me.TxDiagC, Me.RowViewText(selected, "D3CODE"))
        Me.SetDiagnosisText(Me.TxDiagD, Me.RowViewText(selected, "D4CODE"))

        Dim row As DataRow = Main.DM.AutoCodes.GetRowById(id)
        ' Both flags are optional: a missing column or DBNull leaves the box unchecked instead of
        ' failing in CBool.
        If (Not row Is Nothing AndAlso row.Table.Columns.Contains("ISOVERWRITEPATDEF") AndAlso Not IsDBNull(row("ISOVERWRITEPATDEF"))) Then
            Me.ChOverrideDiagnoses.Checked = CBool(row("ISOVERWRITEPATDEF"))
        Else
            Me.ChOverrideDiagnoses.Checked = False
        End If

        If (Not row Is Nothing AndAlso row.Table.Columns.Contains("ISTELEHEALTH") AndAlso Not IsDBNull(row("ISTELEHEALTH"))) Then
            Me.ChTelehealthTemplate.Checked = CBool(row("ISTELEHEALTH"))
        Else
            Me.ChTelehealthTemplate.Checked = False
        End If

        Me.LoadServiceLines(id, selected)
    End Sub

    Private Sub ClearTemplateDetail()
        ' Returns early when the detail controls were never built, as in the legacy layout.
        If (Me.TxTemplateName Is Nothing) Then Return

        Me.TxTemplateName.Text = ""
        Me.TxShortcutCode.Text = ""
        Me.TxDescription.Text = ""
        Me.SetDiagnosisText(Me.TxDiagA, "")
        Me.SetDiagnosisText(Me.TxDiagB, "")
        Me.SetDiagnosisText(Me.TxDiagC, "")
        Me.SetDiagnosisText(Me.TxDiagD, "")
        Me.ChOverrideDiagnoses.Checked = False
        Me.ChTelehealthTemplate.Checked = False
        ' Clearing leaves no saved template and not in new mode, so Add Line stages lines and the
        ' footer button shows OK.
        Me.CurrentTemplateId = 0
        Me.IsNewVisitTemplateMode = False
        Me.SetCopyTemplateEnabled(False)
        Me.SetTemplateCommitButtonText()
        Me.LbTotalChargeValue.Text = "Total: $0.00"

        ' A fresh empty table keeps the visible and hidden columns in place for lines staged
        ' later.
        Dim dt As DataTable = Me.CreateServiceLineTable()
        Me.GridServiceLines.DataSource = dt
        Me.FormatServiceLineGrid()
    End Sub

    ''' <summary>
    ''' Linear search of dv2 by ID; returns Nothing when dv2 is missing or holds no row with that
    ''' ID.
    ''' </summary>
    Private Function FindTemplateRow(ByVal id As Integer) As DataRowView
        If (Me.dv2 Is Nothing) Then Return Nothing

        For Each row As DataRowView In Me.dv2
            If (CInt(row("ID")) = id) Then Return row
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns '' for a null row, a missing column or DBNull, otherwise the trimmed text, so
    ''' results can go straight into text boxes.
    ''' </summary>
    Private Function RowViewText(ByVal row As DataRowView, ByVal columnName As String) As String
        If (row Is Nothing OrElse Not row.Row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName))) Then Return ""
        Return row(columnName).ToString().Trim()
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the template's stored lines, looking up each procedure and modifier
    ''' code. Worked total: lines of 2 units at 75.50 and 1 unit at 40 give 151 + 40 = 191.00, shown
    ''' in the current culture's currency format.
    ''' </summary>
    Private Sub LoadServiceLines(ByVal id As Integer, ByVal selected As DataRowView)
        Dim dt As DataTable = Me.CreateServiceLineTable()
        Dim total As Decimal = 0

        Try
            Dim dv As DataView = Main.DM.GetData("SELECT * FROM CLAIMSAUTOCODESTRANSACT WHERE IDCLAIMSAUTOCODES = " + id.ToString() + " ORDER BY ID")
            If (Not dv Is Nothing) Then
                For Each line As DataRowView In dv
                    ' The procedure row gives the CPT code and a description joined from NAME and
                    ' NAME2; when no row is found both stay empty.
                    Dim idProcCode As Integer = Me.SafeRowViewInt(line, "IDPROCCODE")
                    Dim cpt As String = ""
                    Dim desc As String = ""
                    Dim pRow As DataRow = Main.DM.ProcCode.GetRowById(idProcCode)
                    If (Not pRow Is Nothing) Then
                        cpt = pRow("CODE").ToString().Trim()
                        desc = (pRow("NAME").ToString().Trim() + " " + pRow("NAME2").ToString().Trim()).Trim()
                    End If

                    ' Units are formatted with "0.##", so 2 shows as "2" and 1.5 as "1.5".
                    Dim units As Decimal = Me.SafeRowViewDecimal(line, "UNITSDAYS")
                    Dim charge As Decimal = Me.SafeRowViewDecimal(line, "UNITSCHARG")
                    Dim lineTotal As Decimal = units * charge
                    total += lineTotal
                    ' Only the seven visible columns are filled; the hidden value columns stay
                    ' DBNull, which makes SaveUnsavedServiceLines and GetGridServiceLineTotal skip
                    ' these stored lines.
                    dt.Rows.Add(cpt, _
                            desc, _
                            Main.DM.Modifier.GetCodeById(Me.SafeRowViewInt(line, "IDMODIF1")).Trim(), _
                            Main.DM.Modifier.GetCodeById(Me.SafeRowViewInt(line, "IDMODIF2")).Trim(), _
                            units.ToString("0.##"), _
                            lineTotal.ToString("c"), _
                            Me.GetPointersText(line))

                Next
            End If
        Catch ex As Exception

        End Try

        ' With no lines, or lines summing to 0, the stored TOTALCHARG from the dv2 row is shown
        ' instead.
        If (total = 0) Then total = Me.SafeRowViewDecimal(selected, "TOTALCHARG")
        Me.LbTotalChargeValue.Text = "Total: " + total.ToString("c")
        Me.GridServiceLines.DataSource = dt
        Me.FormatServiceLineGrid()
    End Sub

    ''' <summary>
    ''' Puts the panel into new mode: ID 0 so Add Line stages lines locally, IsNewVisitTemplateMode
    ''' True so the footer reads Save, placeholders in the four diagnosis boxes and no list
    ''' selection.
    ''' </summary>
    Private Sub StartNewVisitTemplate()
        Me.CurrentTemplateId = 0
        Me.IsNewVisitTemplateMode = True
        Me.TxTemplateName.Text = "New Template"
        Me.TxShortcutCode.Text = ""
        Me.TxDescription.Text = ""
        Me.SetDiagnosisPlaceholder(Me.TxDiagA)
        Me.SetDiagnosisPlaceholder(Me.TxDiagB)
        Me.SetDiagnosisPlaceholder(Me.TxDiagC)
        Me.SetDiagnosisPlaceholder(Me.TxDiagD)
        Me.ChOverrideDiagnoses.Checked = False
        Me.ChTelehealthTemplate.Checked = False
        Me.LbTotalChargeValue.Text = "Total: $0.00"
        ' A new empty table drops the lines shown for the previous template, so staged lines start
        ' from none.
        Me.GridServiceLines.DataSource = Me.CreateServiceLineTable()
        Me.FormatServiceLineGrid()
        Me.SetCopyTemplateEnabled(False)
        Me.SetTemplateCommitButtonText()
        If (Not Me.LstTemplates Is Nothing) Then Me.LstTemplates.ClearSelected()
        Me.TxTemplateName.Focus()
    End Sub

    Private Sub BtSaveTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Outside new mode the button is captioned OK and simply closes the form with an OK
        ' result.
        If (Not Me.IsNewVisitTemplateMode) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Return
        End If

        ' Captured before saving because SaveInlineTemplate replaces CurrentTemplateId with the
        ' new ID.
        Dim wasNewTemplate As Boolean = (Me.CurrentTemplateId <= 0)
        Dim id As Integer = Me.SaveInlineTemplate()
        If (id > 0) Then
            If wasNewTemplate Then
                ' Staged grid lines need the template's ID, so they can only be written after the
                ' first save; the second SaveInlineTemplate recomputes TOTALCHARG from the
                ' now-stored lines, which the first save counted as 0 because the ID was still 0.
                Me.SaveUnsavedServiceLines(id)
                Me.SaveInlineTemplate()
            End If

            ' The reload rebuilds the list from a fresh dv2, and selecting the ID loads its
            ' detail, which ends new mode.
            Me.ReLoadData()
            Me.SelectTemplateById(id)
        End If
    End Sub

    ''' <summary>
    ''' The ampersand marks the Alt-key mnemonic: Alt+S in new mode, Alt+O otherwise.
    ''' </summary>
    Private Sub SetTemplateCommitButtonText()
        If (Me.BtSaveTemplate Is Nothing) Then Return
        If (Me.IsNewVisitTemplateMode) Then
            Me.BtSaveTemplate.Text = "&Save"
        Else
            Me.BtSaveTemplate.Text = "&OK"
        End If
    End Sub

    ''' <summary>
    ''' Closes the whole form with Cancel, not just the current edit.
    ''' </summary>
    Private Sub BtCancelTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Duplicates the selected template: every column but ID is copied into a new AutoCodes row,
    ''' the name is made unique and the total is recalculated from the source's stored lines, then
    ''' the lines are copied under the new ID. No lines are copied when the save returns no ID above
    ''' 0.
    ''' </summary>
    Private Sub BtCopyTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sourceId As Integer = Me.GetSelectedVisitTemplateId()
        If (sourceId <= 0) Then Return

        Dim sourceRow As DataRow = Main.DM.AutoCodes.GetRowById(sourceId)
        If (sourceRow Is Nothing) Then Return

        Dim newRow As DataRow = Main.DM.AutoCodes.GetNewRow()
        Me.CopyMatchingColumns(sourceRow, newRow, "ID")
        If (newRow.Table.Columns.Contains("NAME")) Then newRow("NAME") = Me.GetUniqueTemplateCopyName(Me.SafeRowText(sourceRow, "NAME"))
        If (newRow.Table.Columns.Contains("TOTALCHARG")) Then newRow("TOTALCHARG") = Me.GetCurrentServiceLineTotal(sourceId)

        ' Passing 0 as the ID makes this an insert; the returned ID is what the copied lines are
        ' linked to.
        Dim newId As Integer = Main.DM.AutoCodes.SaveRowById(newRow, 0)
        If (newId > 0) Then
            Me.CopyTemplateServiceLines(sourceId, newId)
            Me.ReLoadData()
            Me.SelectTemplateById(newId)
        End If
    End Sub

    ''' <summary>
    ''' Two paths: with no saved template the dialog result is only staged in the grid, to be
    ''' written by BtSaveTemplate_Click; otherwise the line goes straight into
    ''' CLAIMSAUTOCODESTRANSACT.
    ''' </summary>
    Private Sub BtAddLine_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.CurrentTemplateId <= 0) Then
            Using form As FrVisitTemplateServiceLineEdit = New FrVisitTemplateServiceLineEdit()
                If (form.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then Me.AddUnsavedServiceLine(form)
            End Using
            Return
        End If

        ' Saving first writes any header edits and yields the ID; a blank name makes it prompt and
        ' return 0, and then no dialog opens.
        Dim id As Integer = Me.SaveInlineTemplate()
        If (id = 0) Then Return

        Using form As FrVisitTemplateServiceLineEdit = New FrVisitTemplateServiceLineEdit()
            If (form.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Dim tRow As DataRow = Main.DM.AutoCodesTransact.GetNewRow()
                tRow("IDCLAIMSAUTOCODES") = id
                tRow("IDPROCCODE") = form.IdProcCode
                tRow("IDMODIF1") = form.IdMod1
                tRow("IDMODIF2") = form.IdMod2
                tRow("IDMODIF3") = form.IdMod3
                tRow("IDMODIF4") = form.IdMod4
                ' Each pointer letter maps to the code currently in the same-letter box; a blank
                ' or placeholder box gives 0, so a pointer to an empty diagnosis is stored as no
                ' diagnosis.
                tRow("IDDIAGNOS") = If(form.HasPointerA, Me.GetDiagnosisId(Me.TxDiagA.Text), 0)
                tRow("IDDIAGNOS2") = If(form.HasPointerB, Me.GetDiagnosisId(Me.TxDiagB.Text), 0)
                tRow("IDDIAGNOS3") = If(form.HasPointerC, Me.GetDiagnosisId(Me.TxDiagC.Text), 0)
                tRow("IDDIAGNOS4") = If(form.HasPointerD, Me.GetDiagnosisId(Me.TxDiagD.Text), 0)
                ' Slots 5 and 6 and the remaining fields get fixed defaults, with today's date for
                ' both service dates.
                tRow("IDDIAGNOS5") = 0
                tRow("IDDIAGNOS6") = 0
                tRow("IDSERVPL") = form.IdPlaceOfService
                tRow("UNITSDAYS") = form.Units
                tRow("UNITSCHARG") = form.Charge
                tRow("EMG") = ""
                tRow("FAMILYPLAN") = ""
                tRow("SERVFROM") = Date.Today
                tRow("SERVTO") = Date.Today
                tRow("NDCUNITS") = ""
                tRow("NOTE") = ""
                tRow("PATIENTCOUNT") = 0
                tRow("RXNO") = ""
                Main.DM.AutoCodesTransact.SaveRow(tRow)
                ' Saving the template again refreshes TOTALCHARG so it includes the line just
                ' added.
                Me.SaveInlineTemplate()
                Me.ReLoadData()
                Me.SelectTemplateById(id)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Copies each source line, in ID order, to a new row linked to the new template; any error
    ''' stops the copy and leaves the lines written so far.
    ''' </summary>
    Private Sub CopyTemplateServiceLines(ByVal sourceTemplateId As Integer, ByVal newTemplateId As Integer)
        Try
            Dim dv As DataView = Main.DM.GetData("SELECT * FROM CLAIMSAUTOCODESTRANSACT WHERE IDCLAIMSAUTOCODES = " + sourceTemplateId.ToString() + " ORDER BY ID")
            If (dv Is Nothing) Then Return

            For Each sourceRow As DataRowView In dv
                Dim newRow As DataRow = Main.DM.AutoCodesTransact.GetNewRow()
                Me.CopyMatchingColumns(sourceRow.Row, newRow, "ID")
                If (newRow.Table.Columns.Contains("IDCLAIMSAUTOCODES")) Then newRow("IDCLAIMSAUTOCODES") = newTemplateId
                Main.DM.AutoCodesTransact.SaveRow(newRow)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the values of column names present in both tables, skipping any name in skipColumns
    ''' compared case-insensitively; a null row copies nothing. Example: skipping "ID" also skips a
    ''' column named "id".
    ''' </summary>
    Private Sub CopyMatchingColumns(ByVal source As DataRow, ByVal target As DataRow, ByVal ParamArray skipColumns As String())
        If (source Is Nothing OrElse target Is Nothing) Then Return

        For Each column As DataColumn In source.Table.Columns
            If (Me.ShouldSkipColumn(column.ColumnName, skipColumns)) Then Continue For
            If (Not target.Table.Columns.Contains(column.ColumnName)) Then Continue For
            target(column.ColumnName) = source(column.ColumnName)
        Next
    End Sub

    Private Function ShouldSkipColumn(ByVal columnName As String, ByVal skipColumns As String()) As Boolean
        For Each skipColumn As String In skipColumns
            If (String.Equals(columnName, skipColumn, StringComparison.OrdinalIgnoreCase)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Example: source "Office Visit" gives "Office Visit Copy"; if that name is in dv2, "Office
    ''' Visit Copy 2", then "Office Visit Copy 3", and so on. A blank source name becomes
    ''' "Template". Names are compared trimmed and case-insensitively against dv2 only.
    ''' </summary>
    Private Function GetUniqueTemplateCopyName(ByVal sourceName As String) As String
        Dim baseName As String = sourceName.Trim()
        If (baseName.Length = 0) Then baseName = "Template"

        Dim copyName As String = baseName + " Copy"
        Dim index As Integer = 2
        Do While Me.TemplateNameExists(copyName)
            copyName = baseName + " Copy " + index.ToString()
            index += 1
        Loop

        Return copyName
    End Function

    Private Function TemplateNameExists(ByVal templateName As String) As Boolean
        If (Me.dv2 Is Nothing) Then Return False

        For Each row As DataRowView In Me.dv2
            If (String.Equals(Me.RowViewText(row, "NAME"), templateName, StringComparison.OrdinalIgnoreCase)) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' DataRow counterpart of RowViewText, with the same rules for null rows, missing columns and
    ''' DBNull.
    ''' </summary>
    Private Function SafeRowText(ByVal row As DataRow, ByVal columnName As String) As String
        If (row Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName))) Then Return ""
        Return row(columnName).ToString().Trim()
    End Function

    Private Sub SetCopyTemplateEnabled(ByVal isEnabled As Boolean)
        If (Not Me.BtCopyTemplate Is Nothing) Then Me.BtCopyTemplate.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Stages a dialog result as a grid row: the seven visible cells are filled by position, then
    ''' the hidden typed columns keep the raw IDs, units, charge and pointer flags that
    ''' SaveUnsavedServiceLines writes later.
    ''' </summary>
    Private Sub AddUnsavedServiceLine(ByVal f As FrVisitTemplateServiceLineEdit)
        Dim dt As DataTable = TryCast(Me.GridServiceLines.DataSource, DataTable)
        ' The grid normally already holds a table from StartNewVisitTemplate or
        ' ClearTemplateDetail; a new one is made only when it does not.
        If (dt Is Nothing) Then
            dt = Me.CreateServiceLineTable()
            Me.GridServiceLines.DataSource = dt
        End If
        Dim cpt As String = Main.DM.ProcCode.GetCodeById(f.IdProcCode).Trim()
        Dim desc As String = ""
        Dim pRow As DataRow = Main.DM.ProcCode.GetRowById(f.IdProcCode)
        If (Not pRow Is Nothing) Then desc = (pRow("NAME").ToString().Trim() + " " + pRow("NAME2").ToString().Trim()).Trim()
        Dim lineTotal As Decimal = f.Units * f.Charge
        Dim row As DataRow = dt.Rows.Add(cpt, desc, Main.DM.Modifier.GetCodeById(f.IdMod1).Trim(), Main.DM.Modifier.GetCodeById(f.IdMod2).Trim(), f.Units.ToString("0.##"), lineTotal.ToString("c"), Me.GetPointersText(f))
        row("IdProcCode") = f.IdProcCode
        row("IdMod1") = f.IdMod1
        row("IdMod2") = f.IdMod2
        row("IdMod3") = f.IdMod3
        row("IdMod4") = f.IdMod4
        row("IdServPlace") = f.IdPlaceOfService
        row("UnitsValue") = f.Units
        row("ChargeValue") = f.Charge
        row("PointerA") = f.HasPointerA
        row("PointerB") = f.HasPointerB
        row("PointerC") = f.HasPointerC
        row("PointerD") = f.HasPointerD
        ' The label total is recomputed from the hidden units and charge values. Example: staged
        ' lines of 2 x 50 and 1 x 30 give 130.00.
        Me.LbTotalChargeValue.Text = "Total: " + Me.GetGridServiceLineTotal().ToString("c")
        Me.FormatServiceLineGrid()
    End Sub

    ''' <summary>
    ''' Writes staged rows once a template ID exists; rows loaded from the database have DBNull in
    ''' IdProcCode and are skipped, as are rows whose procedure ID is 0. Pointer flags are resolved
    ''' against the diagnosis boxes as they read at save time, not when the line was added.
    ''' </summary>
    Private Sub SaveUnsavedServiceLines(ByVal templateId As Integer)
        Dim dt As DataTable = TryCast(Me.GridServiceLines.DataSource, DataTable)
        If (dt Is Nothing) Then Return
        For Each row As DataRow In dt.Rows
            If (dt.Columns.Contains("IdProcCode") AndAlso Not IsDBNull(row("IdProcCode")) AndAlso CInt(row("IdProcCode")) > 0) Then
                Dim tRow As DataRow = Main.DM.AutoCodesTransact.GetNewRow()
                tRow("IDCLAIMSAUTOCODES") = templateId
                tRow("IDPROCCODE") = CInt(row("IdProcCode"))
                tRow("IDMODIF1") = CInt(row("IdMod1"))
                tRow("IDMODIF2") = CInt(row("IdMod2"))
                tRow("IDMODIF3") = CInt(row("IdMod3"))
                tRow("IDMODIF4") = CInt(row("IdMod4"))
                tRow("IDDIAGNOS") = If(CBool(row("PointerA")), Me.GetDiagnosisId(Me.TxDiagA.Text), 0)
                tRow("IDDIAGNOS2") = If(CBool(row("PointerB")), Me.GetDiagnosisId(Me.TxDiagB.Text), 0)
                tRow("IDDIAGNOS3") = If(CBool(row("PointerC")), Me.GetDiagnosisId(Me.TxDiagC.Text), 0)
                tRow("IDDIAGNOS4") = If(CBool(row("PointerD")), Me.GetDiagnosisId(Me.TxDiagD.Text), 0)
                tRow("IDDIAGNOS5") = 0
                tRow("IDDIAGNOS6") = 0
                tRow("IDSERVPL") = CInt(row("IdServPlace"))
                tRow("UNITSDAYS") = CDec(row("UnitsValue"))
                tRow("UNITSCHARG") = CDec(row("ChargeValue"))
                tRow("EMG") = ""
                tRow("FAMILYPLAN") = ""
                tRow("SERVFROM") = Date.Today
                tRow("SERVTO") = Date.Today
                tRow("NDCUNITS") = ""
                tRow("NOTE") = ""
                tRow("PATIENTCOUNT") = 0
                tRow("RXNO") = ""
                Main.DM.AutoCodesTransact.SaveRow(tRow)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts or updates the template shown in the panel and returns its ID, also storing it in
    ''' CurrentTemplateId. A blank name prompts, focuses the name box and returns 0 without touching
    ''' the database.
    ''' </summary>
    Private Function SaveInlineTemplate() As Integer
        If (Me.TxTemplateName.Text.Trim().Length = 0) Then
            MsgBox("Please enter a template name.", MsgBoxStyle.Information)
            Me.TxTemplateName.Focus()
            Return 0
        End If

        Dim row As DataRow
        If (Me.CurrentTemplateId > 0) Then
            row = Main.DM.AutoCodes.GetRowById(Me.CurrentTemplateId)
        Else
            row = Main.DM.AutoCodes.GetNewRow()
        End If

        row("NAME") = Me.TxTemplateName.Text.Trim()
        ' Boxes A to D fill diagnosis slots 1 to 4; every other slot is set to 0 on each save.
        row("IDDIAGNOS1") = Me.GetDiagnosisId(Me.TxDiagA.Text)
        row("IDDIAGNOS2") = Me.GetDiagnosisId(Me.TxDiagB.Text)
        row("IDDIAGNOS3") = Me.GetDiagnosisId(Me.TxDiagC.Text)
        row("IDDIAGNOS4") = Me.GetDiagnosisId(Me.TxDiagD.Text)
        row("IDDIAGNOS5") = 0
        row("IDDIAGNOS6") = 0
        row("IDDIAGNOSG") = 0
        row("IDDIAGNOSH") = 0
        row("IDDIAGNOSI") = 0
        row("IDDIAGNOSJ") = 0
        row("IDDIAGNOSK") = 0
        row("IDDIAGNOSL") = 0
        row("ISOVERWRITEPATDEF") = Me.ChOverrideDiagnoses.Checked
        If (row.Table.Columns.Contains("ISTELEHEALTH")) Then row("ISTELEHEALTH") = Me.ChTelehealthTemplate.Checked
        ' These flags make the template match the LoadData2 filter, so after a reload it appears
        ' in dv2 and in the list.
        row("ISICD10") = True
        row("ISUB04") = False
        ' The total comes from lines already stored under this ID; for an unsaved template (ID 0)
        ' it is 0, which is why BtSaveTemplate_Click saves a second time after writing staged
        ' lines.
        row("TOTALCHARG") = Me.GetCurrentServiceLineTotal(Me.CurrentTemplateId)
        ' A CurrentTemplateId of 0 makes this an insert; the returned ID replaces it.
        Me.CurrentTemplateId = Main.DM.AutoCodes.SaveRowById(row, Me.CurrentTemplateId)
        Return Me.CurrentTemplateId
    End Function

    Private Function GetDiagnosisId(ByVal code As String) As Integer
        ' Returns 0 for blank text, the grey placeholder, or a lookup that throws; otherwise the
        ' result of looking up the trimmed code.
        If (code.Trim().Length = 0 OrElse code.ToLower().Contains("click to enter")) Then Return 0
        Try
            Return Main.DM.Diagnos.GetIdByCode(code.Trim())
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The "click to enter" substring of this text is what GetDiagnosisId and
    ''' IsDiagnosisPlaceholder test for, so a changed wording must still contain it.
    ''' </summary>
    Private Sub SetDiagnosisPlaceholder(ByVal tx As TextBox)
        tx.Text = "Click to enter code..."
        tx.ForeColor = Color.Gray
    End Sub

    ''' <summary>
    ''' Blank input shows the grey placeholder, anything else the trimmed code in black; the colour
    ''' is only a visual cue, the text decides how the box is read.
    ''' </summary>
    Private Sub SetDiagnosisText(ByVal tx As TextBox, ByVal code As String)
        If (code.Trim().Length = 0) Then
            Me.SetDiagnosisPlaceholder(tx)
        Else
            tx.Text = code.Trim()
            tx.ForeColor = Color.Black
        End If
    End Sub

    Private Function IsDiagnosisPlaceholder(ByVal value As String) As Boolean
        Return value.ToLower().Contains("click to enter")
    End Function

    ''' <summary>
    ''' Sums units times charge over the lines stored for a template; an ID of 0 or less returns 0
    ''' without a query, and an error returns the sum reached so far.
    ''' </summary>
    Private Function GetCurrentServiceLineTotal(ByVal id As Integer) As Decimal
        Dim total As Decimal = 0

        If (id <= 0) Then Return total

        Try
            Dim dv As DataView = Main.DM.GetData("SELECT UNITSDAYS, UNITSCHARG FROM CLAIMSAUTOCODESTRANSACT WHERE IDCLAIMSAUTOCODES = " + id.ToString())
            If (dv IsNot Nothing) Then
                For Each line As DataRowView In dv
                    total += Me.SafeRowViewDecimal(line, "UNITSDAYS") * Me.SafeRowViewDecimal(line, "UNITSCHARG")
                Next
            End If
        Catch ex As Exception

        End Try

        Return total
    End Function

    ''' <summary>
    ''' Setting SelectedIndex to a different index raises SelectedIndexChanged, which loads the
    ''' detail; an ID not found in the list leaves the selection unchanged.
    ''' </summary>
    Private Sub SelectTemplateById(ByVal id As Integer)
        If (Me.LstTemplates Is Nothing) Then Return

        For i As Integer = 0 To Me.LstTemplates.Items.Count - 1
            Dim row As DataRowView = TryCast(Me.LstTemplates.Items(i), DataRowView)
            If (Not row Is Nothing AndAlso CInt(row("ID")) = id) Then
                Me.LstTemplates.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    Private Sub DiagnosisTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tx As TextBox = DirectCast(sender, TextBox)
        ' A non-empty, non-placeholder code that resolves to 0 shows a message and returns focus
        ' to the box; blank text and the placeholder pass unchecked.
        If (tx.Text.Trim().Length > 0 AndAlso Not Me.IsDiagnosisPlaceholder(tx.Text) AndAlso Me.GetDiagnosisId(tx.Text) = 0) Then
            MsgBox("Diagnosis code not found.", MsgBoxStyle.Information)
            tx.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared by text box click, double-click and the lookup buttons; for a button the target box
    ''' comes from its Tag.
    ''' </summary>
    Private Sub DiagnosisTextBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tx As TextBox = TryCast(sender, TextBox)
        If (tx Is Nothing) Then
            Dim button As Button = TryCast(sender, Button)
            If (Not button Is Nothing) Then tx = TryCast(button.Tag, TextBox)
        End If
        If (tx Is Nothing) Then Return

        Try
            ' The wait cursor covers creating the lookup form; it is reset before the modal dialog
            ' shows, and the Finally resets it even if creation throws.
            Me.Cursor = Cursors.WaitCursor
            Using form As FrVisitTemplateDiagnosisLookup = New FrVisitTemplateDiagnosisLookup()
                Me.Cursor = Cursors.Default
                ' Only OK writes the chosen code; cancelling leaves the box as it was.
                If (form.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                    tx.Text = form.SelectedCode
                    tx.ForeColor = Color.Black
                End If
            End Using
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The first seven columns are untyped, so String, shown in the grid, and filled by position in
    ''' LoadServiceLines and AddUnsavedServiceLine, so their order must match those Rows.Add calls;
    ''' the twelve typed columns after them are hidden and hold the raw values of staged lines.
    ''' </summary>
    Private Function CreateServiceLineTable() As DataTable
        Dim dt As DataTable = New DataTable()
        dt.Columns.Add("CPT")
        dt.Columns.Add("Description")
        dt.Columns.Add("Mod 1")
        dt.Columns.Add("Mod 2")
        dt.Columns.Add("Units")
        dt.Columns.Add("Total")
        dt.Columns.Add("Diag")
        dt.Columns.Add("IdProcCode", GetType(Integer))
        dt.Columns.Add("IdMod1", GetType(Integer))
        dt.Columns.Add("IdMod2", GetType(Integer))
        dt.Columns.Add("IdMod3", GetType(Integer))
        dt.Columns.Add("IdMod4", GetType(Integer))
        dt.Columns.Add("IdServPlace", GetType(Integer))
        dt.Columns.Add("UnitsValue", GetType(Decimal))
        dt.Columns.Add("ChargeValue", GetType(Decimal))
        dt.Columns.Add("PointerA", GetType(Boolean))
        dt.Columns.Add("PointerB", GetType(Boolean))
        dt.Columns.Add("PointerC", GetType(Boolean))
        dt.Columns.Add("PointerD", GetType(Boolean))
        Return dt
    End Function

    Private Sub FormatServiceLineGrid()
        ' Returns while the grid has generated no columns. The visible widths total 424 pixels,
        ' within the 428-pixel grid; value columns are hidden by name.
        If (Me.GridServiceLines.Columns.Count = 0) Then Return
        Me.GridServiceLines.Columns("CPT").Width = 62
        Me.GridServiceLines.Columns("Description").Width = 105
        Me.GridServiceLines.Columns("Mod 1").Width = 45
        Me.GridServiceLines.Columns("Mod 2").Width = 45
        Me.GridServiceLines.Columns("Units").Width = 45
        Me.GridServiceLines.Columns("Total").Width = 72
        Me.GridServiceLines.Columns("Diag").Width = 50

        For Each columnName As String In New String() {"IdProcCode", "IdMod1", "IdMod2", "IdMod3", "IdMod4", "IdServPlace", "UnitsValue", "ChargeValue", "PointerA", "PointerB", "PointerC", "PointerD"}
            If (Me.GridServiceLines.Columns.Contains(columnName)) Then Me.GridServiceLines.Columns(columnName).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Counts only rows with both hidden values set, which means staged rows; lines loaded from the
    ''' database contribute nothing here.
    ''' </summary>
    Private Function GetGridServiceLineTotal() As Decimal
        Dim total As Decimal = 0
        Dim dt As DataTable = TryCast(Me.GridServiceLines.DataSource, DataTable)
        If (dt Is Nothing) Then Return total

        For Each row As DataRow In dt.Rows
            If (dt.Columns.Contains("UnitsValue") AndAlso dt.Columns.Contains("ChargeValue") AndAlso Not IsDBNull(row("UnitsValue")) AndAlso Not IsDBNull(row("ChargeValue"))) Then
                total += CDec(row("UnitsValue")) * CDec(row("ChargeValue"))
            End If
        Next

        Return total
    End Function

    ''' <summary>
    ''' Builds the Diag cell from the dialog's flags, letters in A to D order separated by spaces; A
    ''' and C checked gives "A C".
    ''' </summary>
    Private Function GetPointersText(ByVal f As FrVisitTemplateServiceLineEdit) As String
        Dim pointers As List(Of String) = New List(Of String)
        If (f.HasPointerA) Then pointers.Add("A")
        If (f.HasPointerB) Then pointers.Add("B")
        If (f.HasPointerC) Then pointers.Add("C")
        If (f.HasPointerD) Then pointers.Add("D")
        Return String.Join(" ", pointers.ToArray())
    End Function

    ''' <summary>
    ''' Stored-line version: a letter appears for each diagnosis slot holding an ID above 0, A to F
    ''' for IDDIAGNOS through IDDIAGNOS6; IDs in slots 1 and 3 give "A C".
    ''' </summary>
    Private Function GetPointersText(ByVal line As DataRowView) As String
        Dim pointers As List(Of String) = New List(Of String)

        If (Me.SafeRowViewInt(line, "IDDIAGNOS") > 0) Then pointers.Add("A")
        If (Me.SafeRowViewInt(line, "IDDIAGNOS2") > 0) Then pointers.Add("B")
        If (Me.SafeRowViewInt(line, "IDDIAGNOS3") > 0) Then pointers.Add("C")
        If (Me.SafeRowViewInt(line, "IDDIAGNOS4") > 0) Then pointers.Add("D")
        If (Me.SafeRowViewInt(line, "IDDIAGNOS5") > 0) Then pointers.Add("E")
        If (Me.SafeRowViewInt(line, "IDDIAGNOS6") > 0) Then pointers.Add("F")

        Return String.Join(" ", pointers.ToArray())
    End Function

    ''' <summary>
    ''' Returns 0 for a null row, a missing column, DBNull or a value CInt rejects, so a bad cell
    ''' never raises an exception to the caller.
    ''' </summary>
    Private Function SafeRowViewInt(ByVal row As DataRowView, ByVal columnName As String) As Integer
        If (row Is Nothing OrElse Not row.Row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName))) Then Return 0
        Try
            Return CInt(row(columnName))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same rules as SafeRowViewInt, converting with CDec instead.
    ''' </summary>
    Private Function SafeRowViewDecimal(ByVal row As DataRowView, ByVal columnName As String) As Decimal
        If (row Is Nothing OrElse Not row.Row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName))) Then Return 0
        Try
            Return CDec(row(columnName))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Once the form is on screen, the first row of each CMS grid is selected again.
    ''' </summary>
    Private Sub FrAutoCodes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.GridCMS_ICD9.SelectGridRow(0)
        Me.GridCMS_ICD10.SelectGridRow(0)
    End Sub

    Private Sub BsTabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BsTabControl1.SelectedIndexChanged
        Select Case Me.BsTabControl1.SelectedIndex
            Case 0
            Case 1
        End Select
    End Sub
End Class
