''' <summary>
''' A search window that finds patients who have unpaid claims with a nonzero balance, and opens the
''' payments-and-adjustments screen for the chosen patient. The constructors call FormNew, which
''' builds the header, empty-state panel and bottom bar in code, restyles the designer controls,
''' defines the grid columns and lays everything out through RePos. Find runs SetFilter, which turns
''' the search fields into SQL conditions, and then LoadData, which runs the query and binds the
''' resulting DataView to Grid1. UpdateEmptyState and UpdateActionButtons check whether that view
''' has rows and a current row; they decide whether the placeholder panel or the grid is on top and
''' which action buttons are enabled.
''' </summary>
Public Class FrPayAdjustments
    Inherits bsFormRf

    ''' <summary>
    ''' Holds the latest search result. It is Nothing before the first search, after a query that
    ''' returns nothing, and after the handle is destroyed; HasSelectedResult and UpdateEmptyState
    ''' read it.
    ''' </summary>
    Private dvClaims As DataView

    ''' <summary>
    ''' Used only when CanSelectPatient is False, where LoadData restricts the query to this
    ''' patient's ID.
    ''' </summary>
    Dim IdPatient As Integer

    Dim PatientFullName As String

    ''' <summary>
    ''' True lets the search cover all patients; False locks both the search and the window title to
    ''' one patient.
    ''' </summary>
    Dim CanSelectPatient As Boolean = True

    ''' <summary>
    ''' Set only when the last search returned at least one row; RePos calls Grid1.ResizeColumns
    ''' only then.
    ''' </summary>
    Dim IsGridFilled As Boolean = False

    Private sPaynAdjFilter As String = ""

    ''' <summary>
    ''' Rebuilt from scratch by SetFilter on each search. It is either empty or a series of clauses
    ''' that each begin with " AND", so LoadData can append it directly after its own WHERE
    ''' conditions.
    ''' </summary>
    Public PaynAdjFilter As String = ""

    Private PnHeader As Panel

    Private LbHeaderTitle As Label

    Private LbHeaderSubtitle As Label

    Private PnBottomBar As Panel

    Private LbBottomHint As Label

    Private PnEmptyState As Panel

    Private LbEmptyIcon As Label

    Private LbEmptyTitle As Label

    Private LbEmptySubtitle As Label

    ''' <summary>
    ''' Shared by BuildBottomBar for the first text and by UpdateActionButtons, which puts it back
    ''' whenever no row is selected.
    ''' </summary>
    Private Const RESULT_ACTIONS_HINT As String = "Select a result to enable actions"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Only the parameterless constructor sets this flag; the patient-specific constructor
        ' leaves the base class default.
        IsRunOneInstance = True

        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

    ''' <summary>
    ''' Stores the patient context before InitializeComponent and FormNew, so the fields are already
    ''' set when Load builds the title and when Find runs the restricted query.
    ''' </summary>
    Public Sub New(nIdPatient As Integer, sPatientFullName As String, lCanSelectPatient As Boolean)

        IdPatient = nIdPatient

        CanSelectPatient = lCanSelectPatient

        PatientFullName = sPatientFullName

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

    ''' <summary>
    ''' Layout is suspended while controls are created and restyled, and the wait cursor stays until
    ''' FormShown resets it. The combo boxes are reloaded before CmProvider.Value is set, so that
    ''' value can match a loaded entry. The header, empty-state and bottom-bar controls are built
    ''' before ApplyModernSearchStyle and RePos, because both of those only touch them when they are
    ''' not Nothing.
    ''' </summary>
    Private Sub FormNew()

        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        SetSize(760, 600, 665, 138)

        ' Shifts the window by the amount GetRandPos returns on each axis, so that several open
        ' windows do not sit exactly on top of each other.
        Left = Left + GetRandPos()
        Top = Top + GetRandPos()

        IsUseDataPaynAdj = True
        IsUseDataClaims = True

        PcUgol.Image = Main.IC.Ugol

        'Заполнение Combo Box-ов
        CmProvider.ReloadData()

        CmInsPrimary.ReloadData()
        CmInsSecondary.ReloadData()
        CmInsTertiary.ReloadData()
        CmInsDependent.ReloadData()

        'Установка свойств Combo Box-ов
        CmProvider.Value = Main.C_ID_ALLPROVIDERS

        TxPAN.Text = ""

        BuildHeaderStrip()
        ApplyModernFormSize()
        BuildEmptyState()
        BuildBottomBar()
        ApplyModernSearchStyle()

        ' The electronic-payment button is shown only when that option is on. RePos still gives it
        ' a position and leaves its slot in the button row either way.
        BtEPayment.Visible = Main.LC_Electronic_Payments

        BtCreditCard.Visible = False
        BtCreditCard.Enabled = False

        GridInit()

        UpdateEmptyState()

        SetControls()

        RePos()

        Main.WaitDelete()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Focus ends on the PAN box because TxPAN.Focus runs last; the earlier Grid1.Focus call does
    ''' not decide the final focus.
    ''' </summary>
    Private Sub FormShown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        Me.Cursor = Cursors.Default

        Grid1.Focus()

        TxPAN.Focus()

    End Sub

    ''' <summary>
    ''' The Nothing check lets this run more than once without adding a second header. The blue back
    ''' color and white title set here are replaced by ApplyModernSearchStyle, which runs later in
    ''' FormNew.
    ''' </summary>
    Private Sub BuildHeaderStrip()

        If PnHeader Is Nothing Then

            PnHeader = New Panel()
            PnHeader.BackColor = Color.FromArgb(45, 104, 176)
            PnHeader.Location = New Point(0, 0)
            PnHeader.Name = "PnHeader"
            PnHeader.Size = New Size(ClientSize.Width, 72)
            PnHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            LbHeaderTitle = New Label()
            LbHeaderTitle.AutoSize = True
            LbHeaderTitle.BackColor = Color.Transparent
            LbHeaderTitle.ForeColor = Color.White
            LbHeaderTitle.Font = New Font("Segoe UI", 13, FontStyle.Bold)
            LbHeaderTitle.Location = New Point(18, 10)
            LbHeaderTitle.Name = "LbHeaderTitle"
            ' A doubled ampersand shows a single "&" on a WinForms label, because a single
            ' ampersand marks a mnemonic key.
            LbHeaderTitle.Text = "Payments && Adjustments Search"

            LbHeaderSubtitle = New Label()
            LbHeaderSubtitle.Visible = False

            PnHeader.Controls.Add(LbHeaderTitle)
            PnHeader.Controls.Add(LbHeaderSubtitle)
            Controls.Add(PnHeader)
            PnHeader.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Applies a minimum size. If either dimension is too small, both are replaced: for example, a
    ''' client area of 600x700 becomes 620x600, which also lowers the height.
    ''' </summary>
    Private Sub ApplyModernFormSize()

        If ClientSize.Width < 620 OrElse ClientSize.Height < 520 Then

            ClientSize = New Size(620, 600)

        End If

    End Sub

    ''' <summary>
    ''' A placeholder block 220 pixels wide with three stacked labels at y = 0, 46 and 72, for a
    ''' total height of 92 pixels. RePos centres it over the grid area, and UpdateEmptyState shows
    ''' it only while there are no rows.
    ''' </summary>
    Private Sub BuildEmptyState()

        If PnEmptyState Is Nothing Then

            PnEmptyState = New Panel()
            PnEmptyState.Name = "PnEmptyState"
            PnEmptyState.BackColor = Color.Transparent

            LbEmptyIcon = New Label()
            LbEmptyIcon.Name = "LbEmptyIcon"
            LbEmptyIcon.Text = ChrW(58871)
            LbEmptyIcon.Font = New Font("Segoe UI", 18, FontStyle.Regular)
            LbEmptyIcon.ForeColor = Color.FromArgb(210, 220, 232)
            LbEmptyIcon.TextAlign = ContentAlignment.MiddleCenter
            LbEmptyIcon.SetBounds(0, 0, 220, 44)

            LbEmptyTitle = New Label()
            LbEmptyTitle.Name = "LbEmptyTitle"
            LbEmptyTitle.Text = "No results yet"
            LbEmptyTitle.Font = New Font("Segoe UI", 9, FontStyle.Regular)
            LbEmptyTitle.ForeColor = Color.FromArgb(135, 150, 170)
            LbEmptyTitle.TextAlign = ContentAlignment.MiddleCenter
            LbEmptyTitle.SetBounds(0, 46, 220, 22)

            LbEmptySubtitle = New Label()
            LbEmptySubtitle.Name = "LbEmptySubtitle"
            LbEmptySubtitle.Text = "Fill in search options above and click Find"
            LbEmptySubtitle.Font = New Font("Segoe UI", 7.5, FontStyle.Regular)
            LbEmptySubtitle.ForeColor = Color.FromArgb(180, 190, 205)
            LbEmptySubtitle.TextAlign = ContentAlignment.MiddleCenter
            LbEmptySubtitle.SetBounds(0, 72, 220, 20)

            PnEmptyState.Controls.Add(LbEmptyIcon)
            PnEmptyState.Controls.Add(LbEmptyTitle)
            PnEmptyState.Controls.Add(LbEmptySubtitle)
            Controls.Add(PnEmptyState)
            PnEmptyState.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' The white bar is sent to the back so the action buttons that RePos places over it stay
    ''' visible. The hint label is added to the form rather than to the bar, and RePos positions it
    ''' just above the bar.
    ''' </summary>
    Private Sub BuildBottomBar()

        If PnBottomBar Is Nothing Then

            PnBottomBar = New Panel()
            PnBottomBar.Name = "PnBottomBar"
            PnBottomBar.BackColor = Color.White
            Controls.Add(PnBottomBar)
            PnBottomBar.SendToBack()

            LbBottomHint = New Label()
            LbBottomHint.Name = "LbBottomHint"
            LbBottomHint.AutoSize = False
            LbBottomHint.Text = RESULT_ACTIONS_HINT
            LbBottomHint.Font = New Font("Segoe UI", 8, FontStyle.Regular)
            LbBottomHint.ForeColor = Color.FromArgb(135, 150, 170)
            LbBottomHint.TextAlign = ContentAlignment.MiddleLeft
            Controls.Add(LbBottomHint)
            LbBottomHint.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Applies a flat look to the designer controls and overrides their captions. It also hides
    ''' BtClose and moves the credit-card button off screen; RePos hides both again after each
    ''' layout pass. It ends with UpdateActionButtons, so the buttons start disabled until a search
    ''' returns rows.
    ''' </summary>
    Private Sub ApplyModernSearchStyle()

        Dim colorPageBg As Color = Color.FromArgb(247, 249, 252)
        Dim colorCardBg As Color = Color.White
        Dim colorLabel As Color = Color.FromArgb(105, 119, 140)
        Dim colorPrimary As Color = Color.FromArgb(0, 120, 215)

        BackColor = colorPageBg
        If PnHeader IsNot Nothing Then PnHeader.BackColor = colorCardBg

        If LbHeaderTitle IsNot Nothing Then

            LbHeaderTitle.ForeColor = Color.FromArgb(5, 20, 40)

        End If

        If LbHeaderSubtitle IsNot Nothing Then

            LbHeaderSubtitle.ForeColor = Color.FromArgb(115, 130, 150)

        End If

        ' Only the group box gets the small bold font and label color; the child labels and inputs
        ' get their own fonts from the helpers below.
        BsGroupBox1.BackColor = colorCardBg
        BsGroupBox1.Text = "SEARCH OPTIONS"
        BsGroupBox1.Font = New Font("Segoe UI", 8, FontStyle.Bold)
        BsGroupBox1.ForeColor = colorLabel
        BsGroupBox1.FlatStyle = FlatStyle.Flat

        StyleSearchLabel(Label4, "PAN")
        StyleSearchLabel(Label9, "SSN")
        StyleSearchLabel(Label1, "LAST NAME")
        StyleSearchLabel(Label2, "FIRST NAME")
        StyleSearchLabel(Label5, "PRIMARY PAYER")
        StyleSearchLabel(Label6, "SECONDARY PAYER")
        StyleSearchLabel(Label7, "TERTIARY PAYER")
        StyleSearchLabel(Label8, "INDEPENDENT")
        StyleSearchLabel(Label3, "PROVIDER")

        StyleSearchInput(TxPAN)
        StyleSearchInput(TxSSN)
        StyleSearchInput(TxLastName)
        StyleSearchInput(TxFirstName)

        StyleSearchCombo(CmInsPrimary)
        StyleSearchCombo(CmInsSecondary)
        StyleSearchCombo(CmInsTertiary)
        StyleSearchCombo(CmInsDependent)
        StyleSearchCombo(CmProvider)

        BtFind.BackColor = colorPrimary
        BtFind.ForeColor = Color.White
        BtFind.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        BtFind.Text = "Find"
        BtFind.Image = Nothing
        BtFind.TextAlign = ContentAlignment.MiddleCenter

        BtOpen.BackColor = colorCardBg
        BtCheck.BackColor = colorCardBg
        BtEPayment.BackColor = colorCardBg
        BtClose.BackColor = colorCardBg

        BtOpen.Image = Nothing
        BtCheck.Image = Nothing
        BtEPayment.Image = Nothing

        BtOpen.TextAlign = ContentAlignment.MiddleCenter
        BtCheck.TextAlign = ContentAlignment.MiddleCenter
        BtEPayment.TextAlign = ContentAlignment.MiddleCenter

        BtOpen.Size = New Size(70, 30)
        BtCheck.Size = New Size(70, 30)
        BtEPayment.Size = New Size(140, 30)

        StyleActionButton(BtOpen)
        StyleActionButton(BtCheck)
        StyleActionButton(BtEPayment)

        BtCheck.Visible = True

        BtRapidBulkPosting.BackColor = colorPrimary
        BtRapidBulkPosting.ForeColor = Color.White
        BtRapidBulkPosting.FlatStyle = FlatStyle.Flat
        BtRapidBulkPosting.FlatAppearance.BorderColor = colorPrimary
        BtRapidBulkPosting.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        BtRapidBulkPosting.Size = New Size(170, 30)

        BtCreditCard.Visible = False
        BtCreditCard.Enabled = False
        BtCreditCard.Size = New Size(0, 0)
        BtCreditCard.Location = New Point(-1000, -1000)

        BtClose.Visible = False
        BtClose.Enabled = False

        BxGrid.BackColor = colorPageBg
        Grid1.BackgroundColor = colorPageBg
        Grid1.BorderStyle = BorderStyle.None
        If PnBottomBar IsNot Nothing Then

            PnBottomBar.BackColor = Color.White

        End If

        UpdateActionButtons()

    End Sub

    ''' <summary>
    ''' Replaces the designer caption with the given upper-case text and turns off AutoSize, so that
    ''' the bounds set in RePos decide the label size.
    ''' </summary>
    Private Sub StyleSearchLabel(lb As Label, sText As String)

        lb.Text = sText
        lb.AutoSize = False
        lb.TextAlign = ContentAlignment.MiddleLeft
        lb.ForeColor = Color.FromArgb(105, 119, 140)
        lb.BackColor = Color.Transparent

        lb.Font = New Font("Segoe UI", 7, FontStyle.Bold)

    End Sub

    Private Sub StyleSearchInput(tx As TextBox)

        tx.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        tx.BackColor = Color.White
        tx.ForeColor = Color.FromArgb(20, 35, 55)
        tx.BorderStyle = BorderStyle.FixedSingle

    End Sub

    Private Sub StyleSearchCombo(cm As ComboBox)

        cm.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        cm.BackColor = Color.White
        cm.ForeColor = Color.FromArgb(20, 35, 55)

    End Sub

    ''' <summary>
    ''' Font and color apply to any control; the flat border is set only when the control is a
    ''' Button.
    ''' </summary>
    Private Sub StyleActionButton(bt As Control)

        bt.Font = New Font("Segoe UI", 8.5, FontStyle.Regular)
        bt.ForeColor = Color.FromArgb(80, 95, 115)

        If TypeOf bt Is Button Then

            Dim btn As Button = DirectCast(bt, Button)
            btn.FlatStyle = FlatStyle.Flat
            btn.FlatAppearance.BorderColor = Color.FromArgb(190, 200, 214)

        End If

    End Sub

    ''' <summary>
    ''' A result counts as selected only when the view exists, has rows and the grid has a current
    ''' row index of zero or more. Open, Check and Electronic Payment all check this before acting.
    ''' </summary>
    Private Function HasSelectedResult() As Boolean

        Return dvClaims IsNot Nothing AndAlso dvClaims.Count > 0 AndAlso Not Grid1.CurrentRowIndex < 0

    End Function

    ''' <summary>
    ''' Open, Check and Electronic Payment follow the selection, while Rapid Bulk Posting is always
    ''' enabled. The hint is cleared once a row is selected and restored otherwise.
    ''' </summary>
    Private Sub UpdateActionButtons()

        Dim isEnabled As Boolean = HasSelectedResult()

        BtOpen.Enabled = isEnabled
        BtCheck.Enabled = isEnabled
        BtEPayment.Enabled = isEnabled
        BtRapidBulkPosting.Enabled = True

        If LbBottomHint IsNot Nothing Then

            If isEnabled Then

                LbBottomHint.Text = ""

            Else

                LbBottomHint.Text = RESULT_ACTIONS_HINT

            End If

        End If

    End Sub

    ''' <summary>
    ''' Does nothing until BuildEmptyState has created the panel. With no view or an empty view the
    ''' placeholder is brought in front of the grid; otherwise the grid is brought in front. Each
    ''' call also refreshes the action buttons.
    ''' </summary>
    Private Sub UpdateEmptyState()

        If PnEmptyState IsNot Nothing Then

            Dim hasResults As Boolean = False

            If dvClaims IsNot Nothing Then

                hasResults = dvClaims.Count > 0

            End If

            PnEmptyState.Visible = Not hasResults

            If PnEmptyState.Visible Then

                PnEmptyState.BringToFront()

            Else

                Grid1.BringToFront()

            End If

            UpdateActionButtons()

        End If

    End Sub

    ''' <summary>
    ''' With a patient fixed, the title includes that patient's name; otherwise it is the general
    ''' search title.
    ''' </summary>
    Private Sub FrPayNAdj_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        If CanSelectPatient = True Then

            Text = "Payments and Adjustments search "

        Else

            Text = "Payments and Adjustments for " & PatientFullName

        End If

    End Sub

    Private Sub SetControls()

    End Sub

    ''' <summary>
    ''' The Boolean returned by LoadData is not used here. When a search fails, the empty state that
    ''' LoadData has already shown is all the user sees.
    ''' </summary>
    Private Sub BtFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFind.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Opens the remittance window modally and disposes it on return. The selected row is not
    ''' passed to it; it only has to exist.
    ''' </summary>
    Private Sub BtEPayment_Click(sender As Object, e As EventArgs) Handles BtEPayment.Click

        If HasSelectedResult() Then

            Using fr As New FrElectronicRemittance()

                fr.ShowDialog()

            End Using

        End If

    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        Close()

    End Sub

    ''' <summary>
    ''' Reacts to an Enter key that reaches the grid as a character. ProcessDialogKey below handles
    ''' Enter while the grid is active.
    ''' </summary>
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Grid1.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Then

            OpenItem()

        End If

    End Sub

    ''' <summary>
    ''' Intercepts Enter before the form's default dialog handling while the grid has focus and a
    ''' current row. Returning True consumes the key, so it opens the item instead of triggering a
    ''' default button.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If Me.ActiveControl Is Grid1 AndAlso keyData = Keys.Enter AndAlso Grid1.CurrentRowIndex >= 0 Then

            OpenItem()

            Return True

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.DoubleClick

        If HasSelectedResult() Then

            OpenItem()

        End If

    End Sub

    Private Sub Grid1_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.CurrentCellChanged

        UpdateActionButtons()

    End Sub

    Private Sub BtOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOpen.Click

        If HasSelectedResult() Then

            OpenItem()

        End If

    End Sub

    ''' <summary>
    ''' The checks window runs through RF and receives no patient data from this form; a selected
    ''' row only acts as a gate.
    ''' </summary>
    Private Sub BtCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCheck.Click

        If HasSelectedResult() Then

            Dim fr As New FrChecks()

            RF.Run(fr)

        End If

    End Sub

    ''' <summary>
    ''' When SI.LoadData leaves any one of the three stored merchant settings non-empty, the keyed
    ''' payment flow runs; otherwise the merchant setup window opens modally. This button is hidden
    ''' and disabled by FormNew, ApplyModernSearchStyle and RePos.
    ''' </summary>
    Private Sub BtCreditCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCreditCard.Click

        SI.LoadData()

        If SI.CredentialName.Length > 0 Or SI.CredentialKey.Length > 0 Or SI.SiteId.Length > 0 Then

            AddCredit()

        Else

            Dim myForm As New FrMerchantWarehouseInfo()

            myForm.ShowDialog()

        End If

    End Sub

    Private Sub BtRapidBulkPosting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRapidBulkPosting.Click

        Dim fr As New FrRapidBulkPosting()

        RF.Run(fr)

    End Sub

    ''' <summary>
    ''' Lays out the form from ClientSize. For a 620x600 client area, the bottom bar starts at y =
    ''' 552 and is 48 high, the header takes 0–72, and the search box takes 72–304. The grid fills
    ''' 304–552, so it is 248 high. Search fields sit in rows 52 pixels apart with labels at y = 24,
    ''' 76, 128 and 180, and each input is 18 pixels below its label.
    ''' </summary>
    Public Overrides Sub RePos()

        Me.SuspendLayout()

        Dim iBtHeight As Integer = 48
        Dim iBxYBtBottom As Integer = ClientSize.Height - iBtHeight
        Dim iHeaderHeight As Integer = 72
        Dim iSearchTop As Integer
        Dim iPaddingX As Integer = 18
        Dim nLabelHeight As Integer = 18
        Dim nControlHeight As Integer = 28
        Dim nFieldTop As Integer = 24
        Dim nRowHeight As Integer = 52
        Dim px_XbPos As Integer = 18

        If PnHeader IsNot Nothing Then

            PnHeader.Size = New Size(ClientSize.Width, iHeaderHeight)

        End If

        If PnBottomBar IsNot Nothing Then

            PnBottomBar.SetBounds(0, iBxYBtBottom, ClientSize.Width, iBtHeight)
            PnBottomBar.SendToBack()

        End If

        If LbBottomHint IsNot Nothing Then

            ' The hint sits 22 pixels above the bottom bar, so it overlaps the lower edge of the
            ' grid area and is brought to the front.
            LbBottomHint.SetBounds(16, iBxYBtBottom - 22, 260, 18)
            LbBottomHint.BringToFront()

        End If

        BsGroupBox1.Top = iHeaderHeight
        BsGroupBox1.Left = 0
        BsGroupBox1.Width = ClientSize.Width
        BsGroupBox1.Height = 232
        iSearchTop = BsGroupBox1.Bottom + 0

        Label4.SetBounds(iPaddingX, nFieldTop, 95, 16)
        TxPAN.SetBounds(iPaddingX, nFieldTop + nLabelHeight, 130, nControlHeight)

        Label9.SetBounds(166, nFieldTop, 95, 16)
        TxSSN.SetBounds(166, nFieldTop + nLabelHeight, 150, nControlHeight)

        Label1.SetBounds(338, nFieldTop, 110, 16)
        TxLastName.SetBounds(338, nFieldTop + nLabelHeight, 170, nControlHeight)

        Label2.SetBounds(530, nFieldTop, 110, 16)
        TxFirstName.SetBounds(530, nFieldTop + nLabelHeight, 170, nControlHeight)

        Label5.SetBounds(iPaddingX, nFieldTop + nRowHeight, 160, 16)
        CmInsPrimary.SetBounds(iPaddingX, nFieldTop + nRowHeight + nLabelHeight, 300, nControlHeight)

        Label6.SetBounds(336, nFieldTop + nRowHeight, 160, 16)
        CmInsSecondary.SetBounds(336, nFieldTop + nRowHeight + nLabelHeight, 264, nControlHeight)

        Label7.SetBounds(iPaddingX, nFieldTop + (nRowHeight * 2), 160, 16)
        CmInsTertiary.SetBounds(iPaddingX, nFieldTop + (nRowHeight * 2) + nLabelHeight, 300, nControlHeight)

        Label8.SetBounds(336, nFieldTop + (nRowHeight * 2), 160, 16)
        CmInsDependent.SetBounds(336, nFieldTop + (nRowHeight * 2) + nLabelHeight, 264, nControlHeight)

        Label3.SetBounds(iPaddingX, nFieldTop + (nRowHeight * 3), 160, 16)
        CmProvider.SetBounds(iPaddingX, nFieldTop + (nRowHeight * 3) + nLabelHeight, 300, nControlHeight)

        BtFind.SetBounds(336, nFieldTop + (nRowHeight * 3) + nLabelHeight, 112, 30)

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        ' The action buttons are chained left to right with 8-pixel gaps. With the sizes from
        ' ApplyModernSearchStyle, Open spans 18–88, Check 96–166, Electronic Payment 174–314, and
        ' Rapid Bulk Posting starts at 324 after a 10-pixel gap.
        BtOpen.Left = px_XbPos
        BtOpen.Top = iBxYBtBottom + 8
        BtOpen.BringToFront()
        px_XbPos = BtOpen.Right + 8

        BtCheck.Left = px_XbPos
        BtCheck.Top = iBxYBtBottom + 8
        BtCheck.BringToFront()
        px_XbPos = BtCheck.Right + 8

        BtEPayment.Left = px_XbPos
        BtEPayment.Top = iBxYBtBottom + 8
        BtEPayment.BringToFront()
        px_XbPos = BtEPayment.Right + 10

        BtRapidBulkPosting.Left = px_XbPos
        BtRapidBulkPosting.Top = iBxYBtBottom + 8
        BtRapidBulkPosting.BringToFront()

        BtCreditCard.Visible = False
        BtCreditCard.Enabled = False
        BtClose.Visible = False
        BtClose.Enabled = False

        BxGrid.Left = 0
        BxGrid.Top = iSearchTop
        BxGrid.Width = ClientSize.Width
        BxGrid.Height = iBxYBtBottom - BxGrid.Top

        Grid1.Left = 0
        Grid1.Top = iSearchTop
        Grid1.Width = BxGrid.Width
        Grid1.Height = iBxYBtBottom - Grid1.Top

        ' Centres the 220x96 placeholder horizontally and keeps it at least 80 pixels below the
        ' top of the grid. With a grid height of 248, the centring offset would be (248-92)\2 =
        ' 78, so 80 is used and the top is 304 + 80 = 384.
        If PnEmptyState IsNot Nothing Then

            PnEmptyState.SetBounds(
                (ClientSize.Width - 220) \ 2,
                Grid1.Top + Math.Max(80, (Grid1.Height - 92) \ 2),
                220,
                96)

        End If

        If IsGridFilled = True Then

            Grid1.ResizeColumns()

        End If

        ' Resize events reach RePos too, so the z-order between the placeholder and the grid is
        ' checked again after every layout pass.
        UpdateEmptyState()

        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Reads the hidden ID in column 0 of the current row, which GridInit defines with zero width,
    ''' and opens that patient's payments-and-adjustments window. IDs of zero or less open nothing,
    ''' and the cursor is reset on every path.
    ''' </summary>
    Sub OpenItem()

        Me.Cursor = Cursors.WaitCursor

        If Grid1.RowCount <= 0 Then

            Me.Cursor = Cursors.Default

            Exit Sub

        End If

        Dim nId As Integer = CInt(Grid1(Grid1.CurrentRowIndex, 0))

        If nId > 0 Then

            Dim Fr As New FrPatPaynAdj(nId)

            RF.Run(Fr)

            Fr = Nothing

        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Each non-empty text field is trimmed and upper-cased. Backslashes and single quotes are
    ''' doubled before the value goes inside quotes: for example, last name "o'brien" becomes like
    ''' 'O''BRIEN%'. Names use prefix matching, while PAN and SSN must match exactly. SSN is not
    ''' upper-cased.
    ''' </summary>
    Private Sub SetFilter()

        PaynAdjFilter = ""

        If TxLastName.Text.Trim <> "" Then

            PaynAdjFilter += String.Format(" AND trim(upper(patient1.lastname)) like '{0}%' ", TxLastName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''"))

        End If

        If TxFirstName.Text.Trim <> "" Then

            PaynAdjFilter += String.Format(" AND trim(upper(patient1.firstname)) like '{0}%' ", TxFirstName.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''"))

        End If

        If TxPAN.Text.Trim <> "" Then

            PaynAdjFilter += String.Format(" AND trim(upper(patient1.pan)) = '{0}' ", TxPAN.Text.Trim.ToUpper.Replace("\", "\\").Replace("'", "''"))

        End If

        ' Any provider entry other than the first one in the list adds the provider clause.
        If CmProvider.SelectedIndex <> 0 Then

            PaynAdjFilter += String.Format(" AND patient2.IDPHYSPROV = {0} ", CmProvider.Value)

        End If

        ' Each insurance combo adds its clause only for a value of 1 or more; zero or a negative
        ' value leaves that payer unfiltered.
        If CmInsPrimary.Value >= 1 Then

            PaynAdjFilter += String.Format(" AND PINS.IDINSUR = {0} ", CmInsPrimary.Value)

        End If

        If CmInsSecondary.Value >= 1 Then

            PaynAdjFilter += String.Format(" AND SINS.IDINSUR = {0} ", CmInsSecondary.Value)

        End If

        If CmInsTertiary.Value >= 1 Then

            PaynAdjFilter += String.Format(" AND TINS.IDINSUR = {0} ", CmInsTertiary.Value)

        End If

        If CmInsDependent.Value >= 1 Then

            PaynAdjFilter += String.Format(" AND IINS.IDINSUR = {0} ", CmInsDependent.Value)

        End If

        If TxSSN.Value.Trim <> "" Then

            PaynAdjFilter += String.Format(" AND TRIM(PATIENT2.SSN) = '{0}' ", TxSSN.Value.Trim.Replace("\", "\\").Replace("'", "''"))

        End If

    End Sub

    ''' <summary>
    ''' SamplePracticeGuard must allow the outbound call first. After the keyed-entry dialog returns
    ''' OK, its reference number and authorization code are stored in the CoPayResult row with id 0,
    ''' with the patient and transaction IDs set to 0 and both flags set to False.
    ''' </summary>
    Private Sub AddCredit()

        If SamplePracticeGuard.AssertOutboundAllowed("Credit card payment processing") = False Then

            Exit Sub

        End If

        Dim fr As New FrMWKeyed()

        RF.RunModal(fr)

        If fr.DlgResult = DialogResult.OK Then

            Dim EdRow As DataRow = DM.CoPayResult.GetRowAddById(0)

            EdRow("REFNUM") = fr.RefNum
            EdRow("AUTHCODE") = fr.AuthCode
            EdRow("IDPATIENT") = 0
            EdRow("IDTRANS") = 0
            EdRow("ISPAYNADJ") = False
            EdRow("ISCREDIT") = False

            DM.CoPayResult.SaveRowById(EdRow, 0)

            fr.Show()

        End If

    End Sub

    Private Sub bsForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        RePos()

    End Sub

    ''' <summary>
    ''' SetFilter runs first, so PaynAdjFilter matches the current inputs. The current row ID is
    ''' saved before the grid is unbound. The grid is then cleared and the empty state shown, so a
    ''' failed query leaves the placeholder visible instead of stale rows.
    ''' </summary>
    Private Function LoadData() As Boolean

        SetFilter()

        Grid1.SaveCurRowId()

        Grid1.DataSource = Nothing

        IsGridFilled = False

        UpdateEmptyState()

        ' Both queries keep only non-retired patients who have a claim with a nonzero balance that
        ' is not marked paid. "group by 1" keeps one row per patient ID even when that patient has
        ' several such claims. The text from SC.GetUserFilterIn is appended right after
        ' PATIENT2.IDPHYSPROV, so it must form the rest of a condition on that column. The query
        ' returns ID, PAN, names, provider code, DOB, NOINSUR and the primary and secondary payer
        ' codes, with empty strings when no payer matches.
        If CanSelectPatient = True Then

            dvClaims = DM.GetData("select PATIENT1.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, P.CODE as PCODE, PATIENT2.DOB, PATIENT2.NOINSUR, " +
        "IFNULL(INSPRI.CODE,'') AS PRICODE, IFNULL(INSSEC.CODE,'') AS SECCODE from PATIENT2 " +
        "join PATIENT1 on PATIENT1.ID=PATIENT2.ID " +
        "join CLAIMS on PATIENT1.ID=CLAIMS.IdPatient " +
        "left join PHYS p on P.ID = Patient2.IDPHYSPROV " +
        "LEFT JOIN INSURDETAILS PINS ON PINS.IDPATIENT = patient2.id  AND upper(trim(PINS.INSTYPE)) = 'PRIMARY' AND PINS.ISACTIVE " +
        "LEFT JOIN INSURDETAILS SINS ON SINS.IDPATIENT = patient2.id  AND upper(trim(SINS.INSTYPE)) = 'SECONDARY' AND SINS.ISACTIVE " +
        "left join insur INSPRI on INSPRI.id = PINS.IDINSUR " +
        "left join insur INSSEC on INSSEC.id = SINS.IDINSUR " +
        "where ISRETIRE =0 and PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn() & " and CLAIMS.BALANCE <> 0 AND NOT CLAIMS.PAID " & PaynAdjFilter & " group by 1 order by PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.PAN ")
        Else

            ' This query is the same as the one above, except that it also requires PATIENT2.ID to
            ' equal IdPatient.
            dvClaims = DM.GetData("select PATIENT1.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, P.CODE as PCODE, PATIENT2.DOB, PATIENT2.NOINSUR, " +
        "IFNULL(INSPRI.CODE,'') AS PRICODE, IFNULL(INSSEC.CODE,'') AS SECCODE from PATIENT2 " +
        "join PATIENT1 on PATIENT1.ID=PATIENT2.ID " +
        "join CLAIMS on PATIENT1.ID=CLAIMS.IdPatient " +
        "left join PHYS p on P.ID = Patient2.IDPHYSPROV " +
        "LEFT JOIN INSURDETAILS PINS ON PINS.IDPATIENT = patient2.id  AND upper(trim(PINS.INSTYPE)) = 'PRIMARY' AND PINS.ISACTIVE " +
        "LEFT JOIN INSURDETAILS SINS ON SINS.IDPATIENT = patient2.id  AND upper(trim(SINS.INSTYPE)) = 'SECONDARY' AND SINS.ISACTIVE " +
        "left join insur INSPRI on INSPRI.id = PINS.IDINSUR " +
        "left join insur INSSEC on INSSEC.id = SINS.IDINSUR " +
        "where ISRETIRE =0 and PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn() & " and CLAIMS.BALANCE <> 0 AND NOT CLAIMS.PAID and PATIENT2.ID=" & IdPatient.ToString() & PaynAdjFilter & " group by 1 order by PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.PAN ")

        End If

        If dvClaims Is Nothing Then

            UpdateEmptyState()

            Return False

        End If

        ' The view sort controls display order from here on, by last name only, in place of the
        ' three-column SQL ordering.
        dvClaims.Sort = "[LASTNAME]"


        ' A DataGrid table style applies only when its MappingName equals the bound table name, so
        ' it is set before DataSource.
        Grid1.TableStyles(0).MappingName = dvClaims.Table.TableName

        Grid1.DataSource = dvClaims

        IsGridFilled = dvClaims.Count > 0

        UpdateEmptyState()

        Return True

    End Function

    ''' <summary>
    ''' Column mapping names must match the query's aliases. Column 0 holds the ID at zero width;
    ''' OpenItem reads it by position, so it has to stay first.
    ''' </summary>
    Private Sub GridInit()

        Grid1.AddTextColumn("ID", "Id", 0)

        ' The PAN column is plain text when SI.IsPAN2 is set; otherwise it is an integer column,
        ' right-aligned through column-style index 1.
        If SI.IsPAN2 Then

            Grid1.AddTextColumn("PAN", "PAN", 95, 125)

        Else

            Grid1.AddIntegerColumn("PAN", "PAN", 95, 125, True)
            Grid1.TableStyles(0).GridColumnStyles(1).Alignment = HorizontalAlignment.Right

        End If

        Grid1.AddTextColumn("LASTNAME", "Last Name", 130, 220)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 120, 200)
        Grid1.AddDateColumn("DOB", "Birthday", 90, 100, True)
        Grid1.AddTextColumn("PCODE", "Provider", 55, 70)
        Grid1.AddTextColumn("PRICODE", "Primary", 85, 110)
        Grid1.AddTextColumn("SECCODE", "Secondary", 95, 120)

    End Sub

    ''' <summary>
    ''' Unbinds the grid and drops the view when the window handle is destroyed, then tells RF that
    ''' this form is closed.
    ''' </summary>
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed

        Grid1.DataSource = Nothing
        dvClaims = Nothing
        RF.Close(Me)

    End Sub

End Class
