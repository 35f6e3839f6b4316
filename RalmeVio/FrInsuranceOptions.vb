''' <summary>
''' Rebuilds the designer-made options form when it is constructed: the tab control is hidden and
''' its option controls are moved into collapsible sections inside a scrolling, top-down flow panel,
''' with a search row above it. Each section is a header button plus a hidden body panel whose Tags
''' point at each other, and clicking the header toggles the body and swaps the "+"/"-" prefix.
''' Search collects every non-button control whose Text contains the typed words, then steps through
''' the matches on Enter or Find Next, expanding the owning section and highlighting the match. The
''' constructor needs the designer controls to exist before they are moved, and SetControls runs
''' last so dependent text boxes start with the right enabled state.
''' </summary>
Public Class FrInsuranceOptions
  Inherits bsFormRf
  Private PnOptions As FlowLayoutPanel
  Private TxSearch As TextBox
  Private BtFindNext As Button
  Private LbSearch As Label
  ''' <summary>
  ''' The term that SearchMatches was built for. When this is empty, SearchIndex is -1 and the list
  ''' is empty, so the next search rebuilds the list.
  ''' </summary>
  Private SearchText As String = ""
  Private SearchIndex As Integer = -1
  ''' <summary>
  ''' Matches in the order the control tree is walked. The list is cleared whenever the search text
  ''' changes.
  ''' </summary>
  Private SearchMatches As New List(Of Control)
  ''' <summary>
  ''' The highlighted control and its own BackColor from before highlighting, which is put back when
  ''' the next match is shown.
  ''' </summary>
  Private LastSearchControl As Control
  Private LastSearchBackColor As Color
  Private OptionsToolTip As ToolTip

  Public Sub New()
    InitializeComponent()
    FormNew()
    BuildOptionsLayout()
    SetControls()
  End Sub

  Private Sub BuildOptionsLayout()
    ' The hidden tab control is still used as a layout reference: the search row takes its
    ' location, and the options panel takes its bounds.
    TabControl1.Visible = False
    AddSearchControls()
    OptionsToolTip = New ToolTip()
    OptionsToolTip.SetToolTip(ChPrintTaxonomy32B, "Use only when required by a payer or clearinghouse.")

    PnOptions = New FlowLayoutPanel()
    ' Starts 40 pixels lower so the search row fits above the panel, and shrinks by the same
    ' amount so the bottom edge stays where the tab control's was.
    PnOptions.Location = New Point(TabControl1.Left, TabControl1.Top + 40)
    PnOptions.Size = New Size(TabControl1.Width, TabControl1.Height - 40)
    PnOptions.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    PnOptions.AutoScroll = True
    PnOptions.FlowDirection = FlowDirection.TopDown
    PnOptions.WrapContents = False
    GroupBox1.Controls.Add(PnOptions)
    ' The panel is brought to the front, then Save and Cancel are brought in front of it, so the
    ' panel does not cover the buttons where they overlap.
    PnOptions.BringToFront()
    BtSave.BringToFront()
    BtCancel.BringToFront()

    ' These get a 270x22 size here, but AddCheckSection later resizes them to 270x38 like every
    ' other checkbox it places.
    ChAnestCalc = CreateOptionCheckBox("Calculate Actual Anesthesia minutes")
    ChAnest1500 = CreateOptionCheckBox("Minutes only on 1500 form section 24G")
    ChUnitsCalc = CreateOptionCheckBox("Calculate 1 Unit per 10 minutes")

    ' Array order is layout order: items fill the left column, then the right, row by row.
    AddCheckSection("1500 Printing", New Control() {
        ChOnly1Pt, ChIsBlank31, ChIsPaym1500, ChIsNot24J, ChYearFormat, Ch11Blank, Ch11BrancesBlank, ChIsPrintSec, ChRefID23,
        ChPrintNDC24d, ChPrintTaxID, ChTaxonomy, ChIsNOTPrintProviderBox31, ChPrintUserNameInBox31, ChPrintCoInsur, ChIsPrintSSN,
        ChPrintYinBOX27, ChPrintTaxonomy32B})
    AddCheckSection("837 / Electronic Claims", New Control() {
        ChIsRemoveSlash, ChIsSecAddress, ChIsPrintPrimaryInBox11, ChIsSV1POS, ChIsNotPrintInsuredInfo, ChIsNotPrintInsuredAddress,
        ChPrintTaxonomy, ChPutRendProvInSrvLine, ChIsNOTIncludeSBR, ChUseInsurIDTypeForSBR09, ChIsTopNameAddressBlank, ChIsPrintPatientInBox32,
        ChDontPrintFacility, ChDontPrintRendProv, ChIsNotPrint33bQual, ChDontPrintDecimalPointInDx, ChPrintTaxonomy33B, ChIncludeStateEmployment})
    AddClaimIdSection()
    AddAnesthesiaSection()
    AddUB04Section()
  End Sub

  Private Sub AddSearchControls()
    TxSearch = New TextBox()
    TxSearch.Location = TabControl1.Location
    TxSearch.Size = New Size(250, 20)
    TxSearch.TabIndex = 0

    BtFindNext = New Button()
    BtFindNext.Location = New Point(TxSearch.Right + 6, TxSearch.Top - 1)
    BtFindNext.Size = New Size(90, 23)
    BtFindNext.Text = "Find Next"
    BtFindNext.TabIndex = 1

    LbSearch = New Label()
    LbSearch.Location = New Point(BtFindNext.Right + 8, TxSearch.Top + 2)
    LbSearch.Size = New Size(260, 20)
    LbSearch.Text = "Type a word, then press Enter again for next."

    GroupBox1.Controls.Add(TxSearch)
    GroupBox1.Controls.Add(BtFindNext)
    GroupBox1.Controls.Add(LbSearch)

    AddHandler TxSearch.KeyDown, AddressOf TxSearch_KeyDown
    AddHandler TxSearch.TextChanged, AddressOf TxSearch_TextChanged
    AddHandler BtFindNext.Click, AddressOf BtFindNext_Click
  End Sub

  Private Function CreateOptionCheckBox(text As String) As CheckBox
    Dim cb As New CheckBox()
    cb.AutoSize = False
    cb.Size = New Size(270, 22)
    cb.Text = text
    cb.UseVisualStyleBackColor = True
    Return cb
  End Function

  Private Function CreateSection(title As String) As Panel
    Dim btn As New Button()
    Dim body As New Panel()
    btn.Width = PnOptions.ClientSize.Width - 25
    btn.Height = 27
    btn.Text = "+ " & title
    btn.TextAlign = ContentAlignment.MiddleLeft
    ' The Tags cross-link header and body. SectionHeader_Click reads the header's Tag, and
    ' GetSectionBody recognises a body only by its Button Tag.
    btn.Tag = body
    body.Width = btn.Width
    body.Visible = False
    body.Tag = btn
    PnOptions.Controls.Add(btn)
    PnOptions.Controls.Add(body)
    AddHandler btn.Click, AddressOf SectionHeader_Click
    Return body
  End Function

  Private Sub SectionHeader_Click(sender As Object, e As EventArgs)
    Dim btn As Button = DirectCast(sender, Button)
    Dim body As Panel = DirectCast(btn.Tag, Panel)
    body.Visible = Not body.Visible
    If body.Visible Then
      ' Substring(2) removes the two-character prefix that CreateSection added, so header text
      ' must always begin with "+ " or "- ".
      btn.Text = "- " & btn.Text.Substring(2)
    Else
      btn.Text = "+ " & btn.Text.Substring(2)
    End If
  End Sub

  Private Sub ExpandSection(body As Panel)
    ' This only opens a section and never collapses one. A panel whose Tag is not a Button is left
    ' unchanged.
    If body.Visible Then Exit Sub
    Dim btn As Button = TryCast(body.Tag, Button)
    If btn Is Nothing Then Exit Sub

    body.Visible = True
    btn.Text = "- " & btn.Text.Substring(2)
  End Sub

  Private Sub AddCheckSection(title As String, controls As Control())
    Dim body As Panel = CreateSection(title)
    Dim col1 As Integer = 18
    Dim col2 As Integer = 300
    Dim y As Integer = 10
    ' Example with 5 controls: i=0 at (18,10), i=1 at (300,10) then y=50, i=2 at (18,50), i=3 at
    ' (300,50) then y=90, i=4 at (18,90). The odd count adds 40 to reach y=130, so the height is
    ' 138.
    For i As Integer = 0 To controls.Length - 1
      Dim ctrl As Control = controls(i)
      body.Controls.Add(ctrl)
      ctrl.Location = New Point(If(i Mod 2 = 0, col1, col2), y)
      ctrl.Size = New Size(270, 38)
      If i Mod 2 = 1 Then y += 40
    Next
    If controls.Length Mod 2 = 1 Then y += 40
    body.Height = y + 8
  End Sub

  Private Sub AddClaimIdSection()
    ' Existing combo, checkbox and text box controls are moved into this body at fixed
    ' coordinates, in two rows.
    Dim body As Panel = CreateSection("Claim ID / Box 26")
    body.Controls.Add(BsLabel5)
    BsLabel5.Location = New Point(18, 12)
    body.Controls.Add(CmModifier1)
    CmModifier1.Location = New Point(132, 12)
    body.Controls.Add(CmModifier2)
    CmModifier2.Location = New Point(200, 12)
    body.Controls.Add(ChStartClaimIdWith)
    ChStartClaimIdWith.Location = New Point(18, 44)
    ChStartClaimIdWith.Size = New Size(140, 22)
    body.Controls.Add(TxStartClaimIdWith)
    TxStartClaimIdWith.Location = New Point(160, 44)
    body.Controls.Add(ChIsBox26)
    ChIsBox26.Location = New Point(300, 44)
    ChIsBox26.Size = New Size(125, 22)
    body.Controls.Add(TxBox26)
    TxBox26.Location = New Point(430, 44)
    body.Height = 78
  End Sub

  Private Sub AddAnesthesiaSection()
    AddCheckSection("Anesthesia", New Control() {ChAnestCalc, ChAnest1500, ChUnitsCalc})
  End Sub

  Private Sub AddUB04Section()
    Dim body As Panel = CreateSection("UB-04")
    body.Controls.Add(GroupBox2)
    GroupBox2.Location = New Point(12, 8)
    body.Controls.Add(GroupBox3)
    GroupBox3.Location = New Point(305, 8)
    body.Controls.Add(GroupBox4)
    GroupBox4.Location = New Point(12, 155)
    body.Controls.Add(GroupBox5)
    GroupBox5.Location = New Point(305, 155)
    body.Height = 285
  End Sub

  Private Sub TxSearch_KeyDown(sender As Object, e As KeyEventArgs)
    If e.KeyCode = Keys.Enter Then
      ' Marks the Enter key as handled, so it is not passed on as a key press to the text box.
      e.SuppressKeyPress = True
      FindNextOption()
    End If
  End Sub

  Private Sub TxSearch_TextChanged(sender As Object, e As EventArgs)
    ' Any edit discards the matches, so the next search starts again from the first match.
    SearchText = ""
    SearchIndex = -1
    SearchMatches.Clear()
  End Sub

  Private Sub BtFindNext_Click(sender As Object, e As EventArgs)
    FindNextOption()
  End Sub

  Private Sub FindNextOption()
    Dim textToFind As String = TxSearch.Text.Trim()
    If textToFind.Length = 0 Then
      TxSearch.Focus()
      Exit Sub
    End If

    ' The list is rebuilt when the term differs, ignoring case, or when the list is empty. Because
    ' TextChanged already empties the list, matches are kept only when Enter is pressed again with
    ' unchanged text.
    If Not textToFind.Equals(SearchText, StringComparison.OrdinalIgnoreCase) OrElse SearchMatches.Count = 0 Then
      SearchText = textToFind
      SearchIndex = -1
      SearchMatches.Clear()
      FindMatchingControls(PnOptions, textToFind)
    End If

    If SearchMatches.Count = 0 Then
      MsgBox("No option found for: " & textToFind, CStl(MsgBoxStyle.Information), "Find Option")
      TxSearch.Focus()
      Exit Sub
    End If

    ' The index wraps around. With 3 matches, repeated presses show matches 0, 1, 2 and then 0
    ' again.
    SearchIndex += 1
    If SearchIndex >= SearchMatches.Count Then SearchIndex = 0
    ShowSearchMatch(SearchMatches(SearchIndex))
  End Sub

  Private Sub FindMatchingControls(parent As Control, textToFind As String)
    For Each ctrl As Control In parent.Controls
      If ctrl Is TxSearch OrElse ctrl Is BtFindNext OrElse ctrl Is LbSearch Then Continue For
      ' Buttons are excluded, so section headers never match. Children are still searched after
      ' their parent matches, so a group box title and checkboxes inside it can both be listed.
      If ctrl.Text IsNot Nothing AndAlso ctrl.Text.IndexOf(textToFind, StringComparison.OrdinalIgnoreCase) >= 0 AndAlso Not TypeOf ctrl Is Button Then
        SearchMatches.Add(ctrl)
      End If
      If ctrl.Controls.Count > 0 Then FindMatchingControls(ctrl, textToFind)
    Next
  End Sub

  Private Sub ShowSearchMatch(ctrl As Control)
    ' Puts back the previous highlight's original color before the new control is colored.
    If LastSearchControl IsNot Nothing Then LastSearchControl.BackColor = LastSearchBackColor

    Dim body As Panel = GetSectionBody(ctrl)
    If body IsNot Nothing Then
      ExpandSection(body)
      ' The whole section body is scrolled into view, not just the matched control.
      PnOptions.ScrollControlIntoView(body)
    End If

    LastSearchControl = ctrl
    LastSearchBackColor = ctrl.BackColor
    ctrl.BackColor = Color.LightYellow
    ctrl.Focus()
  End Sub

  Private Function GetSectionBody(ctrl As Control) As Panel
    Dim parent As Control = ctrl.Parent
    Do While parent IsNot Nothing
      ' The walk stops at the first ancestor Panel whose Tag is a Button. PnOptions is also a
      ' Panel, but its Tag is never set, so it is passed over. A control outside any section
      ' returns Nothing.
      If TypeOf parent Is Panel AndAlso TypeOf parent.Tag Is Button Then Return DirectCast(parent, Panel)
      parent = parent.Parent
    Loop
    Return Nothing
  End Function

  Private Sub FormNew()
    CmModifier1.ReloadData()
    CmModifier2.ReloadData()
    CmUBRev1.ReloadData()
    CmAdmCodes.ReloadData()
    CmAdmissionHR.ReloadData()
    CmAdmissionTypes.ReloadData()
    CmUBCodesQualifierA.ReloadData()
    CmUBCodesQualifierB.ReloadData()
    CmUBCodesQualifierC.ReloadData()
    CmUBCodesQualifierD.ReloadData()
  End Sub

  ''' <summary>
  ''' Public so other code can reload the first modifier list while the form is open.
  ''' </summary>
  Public Sub RefreshDataModifier()
    CmModifier1.ReloadData(True)
  End Sub

  Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
    DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
    DialogResult = DialogResult.Cancel
    Close()
  End Sub

  Private Sub ChStartClaimIdWith_CheckedChanged(sender As Object, e As EventArgs) Handles ChStartClaimIdWith.CheckedChanged
    SetControls()
  End Sub

  ''' <summary>
  ''' Called from the constructor and from both checkbox handlers, so the text boxes always follow
  ''' their checkboxes.
  ''' </summary>
  Private Sub SetControls()
    'Disable dependent text boxes when parent options are off.
    If ChStartClaimIdWith.Checked Then
      TxStartClaimIdWith.Enabled = True
    Else
      TxStartClaimIdWith.Enabled = False
    End If
    ' Applies the same rule as the If block above, here for Box 26.
    TxBox26.Enabled = ChIsBox26.Checked
  End Sub

  Private Sub ChIsBox26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsBox26.CheckedChanged
    SetControls()
  End Sub

End Class
