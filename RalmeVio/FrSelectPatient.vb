' A patient-picker dialog that searches non-retired patients by PAN, last name or first name and
' hands back the chosen patient's ID. When claim buttons are shown, it also hands back the claim
' type to start and whether that claim is workers' comp. The constructor flags decide which
' buttons appear and how the layout is sized. Every text change or Find re-queries the database
' and rebinds the grid. Each way of choosing a patient fills _IdPatient, through DoSelectPatient
' or the new-patient form, before the dialog closes with OK.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Public Class FrSelectPatient
  Inherits bsFormOkCancel

  Public Sub New(Optional showClaimButtons As Boolean = False, Optional allowUB04 As Boolean = True, Optional showAddPatient As Boolean = False)
    InitializeComponent()
    _ShowClaimButtons = showClaimButtons
    _AllowUB04 = allowUB04
    _ShowAddPatient = showAddPatient
    ' FormNew must run after the three flags are stored, because it reads them to set button
    ' visibility and layout.
    FormNew()
  End Sub

  Private _IdPatient As Integer = 0
  ''' <summary>
  ''' CANCEL is the default, and plain selections reset it to CANCEL, so a caller can tell a bare
  ''' patient pick from a claim request.
  ''' </summary>
  Private _SelectedClaimType As Main.SelectedClaimType = Main.SelectedClaimType.CANCEL
  Private _IsWorkersComp As Boolean = False
  Private _ShowClaimButtons As Boolean = False
  Private _AllowUB04 As Boolean = True
  Private _ShowAddPatient As Boolean = False

  Private Sub BtFind_Click(sender As System.Object, e As System.EventArgs) Handles BtFind.Click
    doFind()
  End Sub

  Public ReadOnly Property IdPatient As Integer
    Get
      Return _IdPatient
    End Get
  End Property

  Friend ReadOnly Property SelectedClaimType As Main.SelectedClaimType
    Get
      Return _SelectedClaimType
    End Get
  End Property

  Public ReadOnly Property IsWorkersComp As Boolean
    Get
      Return _IsWorkersComp
    End Get
  End Property


  Private Sub FormNew()
    GridInit()
    BtNewCMS1500.Visible = _ShowClaimButtons
    BtNewWorkersComp.Visible = _ShowClaimButtons
    ' UB04 appears only when both flags are true; for example, showClaimButtons=True with
    ' allowUB04=False keeps CMS1500 and workers' comp visible but hides UB04.
    BtNewUB04.Visible = _ShowClaimButtons AndAlso _AllowUB04
    BtAddPatient.Visible = _ShowAddPatient
    ' In claim mode OK is hidden, so only a claim button can close the dialog with a result.
    BtOK.Visible = Not _ShowClaimButtons
    ' Claim mode widens the form to 800 and places the three claim buttons along y=319; if both
    ' flags are set, claim mode wins and the add-patient button is never repositioned.
    If _ShowClaimButtons Then
      Me.ClientSize = New Size(800, 347)
      GroupBox1.Width = 776
      TxSearch.Width = 593
      BtFind.Left = 605
      Grid1.Width = 764
      LbRecNumber.Width = 140
      BtNewCMS1500.SetBounds(160, 319, 112, 25)
      BtNewWorkersComp.SetBounds(278, 319, 130, 25)
      BtNewUB04.SetBounds(414, 319, 90, 25)
      BtCancel.Location = New System.Drawing.Point(705, 319)
    ElseIf _ShowAddPatient Then
      LbRecNumber.Width = 140
      BtAddPatient.SetBounds(208, 319, 118, 25)
    End If
  End Sub

  Private Sub GridInit()
    Grid1.AddColumnId("ID")
    Grid1.AddColumnText("PAN", "PAN", 80)
    Grid1.AddColumnText("LASTNAME", "Last Name", 95)
    Grid1.AddColumnText("FIRSTNAME", "First Name", 75)
    Grid1.AddColumnText("MIDDLENAME", "MI", 22)
    Grid1.AddColumnText("PHYSCODE", "Provider", 65)
    Grid1.AddColumnText("PRIINS", "Primary", 80)
    Grid1.AddColumnText("SECINS", "Secondary", 85)
    Grid1.AddColumnText("INDINS", "Independent", 90)
  End Sub

  Private Function DoSearch() As DataView
    ' The text is trimmed, upper-cased and escaped before it is spliced into the three LIKE
    ' patterns; for example, " smi " becomes SMI and is matched as '%SMI%'.
    Dim searchText = MySqlHelper.EscapeString(TxSearch.Text.Trim.ToUpper)
    ' Each insurance column joins INSURDETAILS only on active rows of that type, and IFNULL turns
    ' a missing slot into an empty code.
    Dim strQuery = "SELECT " &
    "P1.ID, " &
    "trim(P1.FIRSTNAME) as firstname, " &
    "trim(P1.LASTNAME) as lastname, " &
    "trim(P1.MIDDLENAME) as middlename, " &
    "trim(P1.PAN) as pan, " &
    "P2.DOB, " &
    "IFNULL(TRIM(PHYS.CODE),'') AS PHYSCODE, " &
    "P1.MIDDLENAME as MIDDLENAME, " &
    "IFNULL(PRIINSUR.CODE,'') AS PRIINS, " &
    "IFNULL(SECINSUR.CODE,'') AS SECINS, " &
    "IFNULL(INDINSUR.CODE,'') AS INDINS " &
    "FROM PATIENT1 P1 " &
      "INNER JOIN PATIENT2 P2 ON P1.ID = P2.ID " &
      "LEFT JOIN PHYS ON PHYS.ID = P2.IDPHYSPROV " &
      "LEFT JOIN INSURDETAILS PINS ON P1.ID = PINS.IDPATIENT AND PINS.INSTYPE='Primary' AND PINS.ISACTIVE " &
      "LEFT JOIN INSUR PRIINSUR ON PRIINSUR.ID = PINS.IDINSUR " &
      "LEFT JOIN INSURDETAILS SINS ON P1.ID = SINS.IDPATIENT AND SINS.INSTYPE='Secondary' AND SINS.ISACTIVE " &
      "LEFT JOIN INSUR SECINSUR ON SECINSUR.ID = SINS.IDINSUR " &
      "LEFT JOIN INSURDETAILS IINS ON P1.ID = IINS.IDPATIENT AND IINS.INSTYPE='Independent' AND IINS.ISACTIVE " &
      "LEFT JOIN INSUR INDINSUR ON INDINSUR.ID = IINS.IDINSUR " &
    "WHERE NOT P2.ISRETIRE AND " &
    "( P1.PAN LIKE '%" & searchText & "%' OR " &
    "P1.LASTNAME LIKE '%" & searchText & "%' OR " &
    "P1.FIRSTNAME LIKE '%" & searchText & "%' )"
    Return Main.DM.GetData(strQuery)
  End Function

  Private Sub doFind()
    ' Blank or whitespace-only input clears the grid instead of querying, since an empty pattern
    ' '%%' would list every non-retired patient.
    If TxSearch.Text.Trim.Length > 0 Then
      Grid1.DataSource = DoSearch()
      LbRecNumber.Visible = True
      LbRecNumber.Text = Grid1.Rows.Count.ToString & " Record(s) found."
      If Grid1.Rows.Count > 0 Then
        ' The first row is preselected so that Enter or OK right after a search picks it without a
        ' click.
        Grid1.Rows(0).Selected = True
      End If
    Else
      Grid1.DataSource = Nothing
      LbRecNumber.Visible = False
    End If
  End Sub


  Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
    If DoSelectPatient() Then

      _SelectedClaimType = Main.SelectedClaimType.CANCEL
      _IsWorkersComp = False

      DialogResult = DialogResult.OK
      Me.Close()
    End If
  End Sub

  Private Sub Grid1_DoubleClick(sender As Object, e As EventArgs) Handles Grid1.DoubleClick
    ' The dialog closes only when a patient is selected. When claim buttons are shown, a
    ' double-click only records the patient, and a claim button must close the dialog.
    If DoSelectPatient() AndAlso Not _ShowClaimButtons Then
      _SelectedClaimType = Main.SelectedClaimType.CANCEL
      _IsWorkersComp = False
      DialogResult = DialogResult.OK
      Me.Close()
    End If

  End Sub

  Private Function DoSelectPatient() As Boolean
    ' Both a row and a current row are required; on failure _IdPatient keeps whatever value it had
    ' before.
    If Grid1.Rows.Count > 0 AndAlso Grid1.CurrentRow IsNot Nothing Then
      _IdPatient = Grid1.GetSelectedId
      Return True
    Else
      Return False
    End If
  End Function


  Private Sub BtFind_KeyUp(sender As Object, e As KeyEventArgs) Handles BtFind.KeyUp
    If e.KeyCode = Keys.Enter Then
      doFind()
      Grid1.Focus()
    End If
  End Sub


  Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid1.KeyDown
    If e.KeyCode = Keys.Enter Then
      ' Swallowing Enter on KeyDown keeps the grid from acting on the key itself, so KeyUp handles
      ' the selection.
      e.SuppressKeyPress = True
    End If
  End Sub

  Private Sub Grid_KeyUp(sender As Object, e As KeyEventArgs) Handles Grid1.KeyUp
    If e.KeyCode = Keys.Enter Then
      ' In claim mode Enter only records the patient, and a claim button must still be pressed to
      ' close.
      Dim selected As Boolean = DoSelectPatient()
      If _ShowClaimButtons Then
        e.SuppressKeyPress = True
      ElseIf selected Then
        _SelectedClaimType = Main.SelectedClaimType.CANCEL
        _IsWorkersComp = False
        DialogResult = DialogResult.OK
        Me.Close()
      End If
    End If
  End Sub

  Private Sub BtNewCMS1500_Click(sender As Object, e As EventArgs) Handles BtNewCMS1500.Click
    SelectClaimForAdd(Main.SelectedClaimType.CMS1500_ICD10, False)
  End Sub

  Private Sub BtNewWorkersComp_Click(sender As Object, e As EventArgs) Handles BtNewWorkersComp.Click
    ' Workers' comp uses the same CMS1500 claim type and is told apart only by IsWorkersComp.
    SelectClaimForAdd(Main.SelectedClaimType.CMS1500_ICD10, True)
  End Sub

  Private Sub BtNewUB04_Click(sender As Object, e As EventArgs) Handles BtNewUB04.Click
    SelectClaimForAdd(Main.SelectedClaimType.UB04_ICD10, False)
  End Sub

  Private Sub SelectClaimForAdd(claimType As Main.SelectedClaimType, isWorkersComp As Boolean)
    ' With no row selected the click does nothing and the dialog stays open.
    If DoSelectPatient() Then
      _SelectedClaimType = claimType
      _IsWorkersComp = isWorkersComp
      DialogResult = DialogResult.OK
      Me.Close()
    End If
  End Sub

  Private Sub BtAddPatient_Click(sender As Object, e As EventArgs) Handles BtAddPatient.Click
    Dim frPatientEdit As New FrPatientEdit(Main.C_NEW, 0)
    ' Only an OK result with a positive new ID counts, and a freshly added patient always starts a
    ' non-workers'-comp CMS1500 claim.
    If frPatientEdit.ShowDialog(Me) = DialogResult.OK AndAlso frPatientEdit.IdPatient > 0 Then

      _IdPatient = frPatientEdit.IdPatient
      _SelectedClaimType = Main.SelectedClaimType.CMS1500_ICD10
      _IsWorkersComp = False

      DialogResult = DialogResult.OK
      Me.Close()
    End If
    ' The edit form is disposed on both paths, since a form shown with ShowDialog is not disposed
    ' when it closes.
    frPatientEdit.Dispose()
  End Sub

  Private Sub TxSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxSearch.KeyDown
    If e.KeyCode = Keys.Down Then
      Grid1.Focus()
    End If
  End Sub

  Private Sub TxSearch_TextChanged(sender As Object, e As EventArgs) Handles TxSearch.TextChanged
    ' A query runs on every keystroke, so typing "smith" runs five searches.
    doFind()
  End Sub

  Protected Overrides Function IsValid() As Boolean
    ' Zero, the starting value, fails the check, so validity requires that some path has stored a
    ' real patient ID.
    If _IdPatient > 0 Then
      Return True
    End If
    Return False
  End Function
End Class
