' Edits one modifier record: it loads a row by id, shows code, name, unit adjustments and split
' billing settings, and writes them back to the row on save. The constructor derives the mode from
' the id, and FormNew then builds any missing split billing controls, adds missing split billing
' columns to the MODIFIER table, loads the row and fills the controls. Event handlers keep the
' split controls consistent: the secondary percent is recomputed as 100 minus the primary, and the
' secondary provider checkbox follows the split billing checkbox. Saving validates the input,
' copies control values into the shared row, checks that a new code is unique and saves by id.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class FrModifierEdit
	Inherits bsFormEdit

    ''' <summary>
    ''' The row shared by every fill, get and set helper and by the save handler; it stays Nothing
    ''' if no row is returned for CurID.
    ''' </summary>
    Dim rwModifier As DataRow
	''' <summary>
	''' Id of the record being edited, with 0 for a new one; after a save it is replaced by the id
	''' that SaveRowById returns.
	''' </summary>
	Dim CurID As Integer
	Dim Mode As Integer

	''' <summary>
	''' CurID stays 0 here, and Mode is not set from it, so it keeps its default value.
	''' </summary>
	Sub New()

		MyBase.New()

		'***** This call is required by the Windows Form Designer.
		InitializeComponent()

		'***** Add any initialization after the InitializeComponent() call.
		FormNew()

	End Sub

	Sub New(ByVal lcCurId As Integer)

		MyBase.New()

		CurID = lcCurId
		' For example, id 0 gives C_NEW and the title "Edit New Modifier Data", while id 15 gives
		' C_EDIT.
		If CurID = 0 Then
			Mode = C_NEW
		Else
			Mode = C_EDIT
		End If

		'***** This call is required by the Windows Form Designer.
		InitializeComponent()

		'***** Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

    Private Sub FormNew()
        If Mode = C_NEW Then
            Me.Text = "Edit New Modifier Data"
        Else
            Me.Text = "Edit Modifier Data"
        End If

        ' The controls must exist before FillSplitBillingControls runs, and the columns are added
        ' before the row is fetched so the row can carry them; the helpers still skip any column
        ' the row lacks.
        InitializeSplitBillingControls()
        EnsureSplitBillingColumns()

        rwModifier = DM.Modifier.GetRowAddById(CurID)
        ' If no row comes back, nothing is filled and the rights check below is skipped.
        If Not rwModifier Is Nothing Then
            FillTxText(TxCode, rwModifier("CODE"))
            FillTxText(TxName, rwModifier("NAME"))
            FillDecimalValue(TxUnitAdj, rwModifier("UNITADJ"))
            FillDecimalValue(TxUnitAdjPer, rwModifier("UNITADJPER"))
            FillSplitBillingControls()

            ' Without ENSETUP access every input and Save are disabled;
            ' SetSplitBillingFieldsEnabled applies the same right again, so toggling the checkbox
            ' cannot re-enable the split fields.
            If Not SC.GetRight("ENSETUP").CanAccess Then
                BtSave.Enabled = False
                TxCode.Enabled = False
                TxName.Enabled = False
                TxUnitAdj.Enabled = False
                TxUnitAdjPer.Enabled = False
                ChSplitBillingEnabled.Enabled = False
                CmPairedSplitModifier.Enabled = False
                TxPrimarySplitPercent.Enabled = False
                TxSecondarySplitPercent.Enabled = False
                ChSecondaryProviderRequired.Enabled = False
            End If
            WaitDelete()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every form open: five columns are added if absent, then both percent columns are
    ''' redefined as nullable DECIMAL(5,2), which holds values up to 999.99.
    ''' </summary>
    Private Sub EnsureSplitBillingColumns()
        EnsureModifierColumn("ISSPLITBILL", "TINYINT(1) NOT NULL DEFAULT 0")
        EnsureModifierColumn("IDPAIRSPLITMODIF", "INT NOT NULL DEFAULT 0")
        EnsureModifierColumn("PRIMSPLITPCT", "DECIMAL(5,2) NULL")
        EnsureModifierColumn("SECSPLITPCT", "DECIMAL(5,2) NULL")
        EnsureModifierColumn("ISSECPROVREQ", "TINYINT(1) NOT NULL DEFAULT 0")
        ModifyModifierColumn("PRIMSPLITPCT", "DECIMAL(5,2) NULL")
        ModifyModifierColumn("SECSPLITPCT", "DECIMAL(5,2) NULL")
    End Sub

    ''' <summary>
    ''' SHOW COLUMNS with LIKE returns a row only when the column exists, so an empty result
    ''' triggers ADD; any failure is only logged through tr, so the form still opens.
    ''' </summary>
    Private Sub EnsureModifierColumn(ByVal fieldName As String, ByVal definition As String)
        Try
            If DM.GetData("SHOW COLUMNS FROM MODIFIER LIKE '" & fieldName & "'", True).Count = 0 Then
                DM.Execute("ALTER TABLE MODIFIER ADD " & fieldName & " " & definition)
            End If
        Catch ex As Exception
            tr("Unable to ensure MODIFIER." & fieldName & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of EnsureModifierColumn: MODIFY runs only on an existing column and reapplies
    ''' the definition even when it already matches.
    ''' </summary>
    Private Sub ModifyModifierColumn(ByVal fieldName As String, ByVal definition As String)
        Try
            If DM.GetData("SHOW COLUMNS FROM MODIFIER LIKE '" & fieldName & "'", True).Count > 0 Then
                DM.Execute("ALTER TABLE MODIFIER MODIFY " & fieldName & " " & definition)
            End If
        Catch ex As Exception
            tr("Unable to modify MODIFIER." & fieldName & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Controls are built in code only when ChSplitBillingEnabled does not exist yet; the form and
    ''' grid are enlarged and the buttons moved down to make room for them.
    ''' </summary>
    Private Sub InitializeSplitBillingControls()
        If ChSplitBillingEnabled Is Nothing Then
            Me.ClientSize = New Size(449, 272)
            BxGrid.Size = New Size(440, 230)
            BtSave.Location = New Point(259, 242)
            BtCancel.Location = New Point(354, 242)

            ChSplitBillingEnabled = New CheckBox
            ChSplitBillingEnabled.Location = New Point(18, 122)
            ChSplitBillingEnabled.Size = New Size(150, 20)
            ChSplitBillingEnabled.Text = "Split Billing Enabled"

            LbPairedSplitModifier = New Label
            LbPairedSplitModifier.Location = New Point(15, 148)
            LbPairedSplitModifier.Size = New Size(115, 20)
            LbPairedSplitModifier.Text = "Paired Split Modifier:"
            LbPairedSplitModifier.TextAlign = ContentAlignment.MiddleLeft

            CmPairedSplitModifier = New spCmbModifier
            CmPairedSplitModifier.Location = New Point(135, 148)
            CmPairedSplitModifier.Size = New Size(70, 21)
            CmPairedSplitModifier.AllowAddItem = False
            CmPairedSplitModifier.AllowEditItem = False
            CmPairedSplitModifier.ReloadData()

            LbPrimarySplitPercent = New Label
            LbPrimarySplitPercent.Location = New Point(15, 174)
            LbPrimarySplitPercent.Size = New Size(115, 20)
            LbPrimarySplitPercent.Text = "Primary Split %:"
            LbPrimarySplitPercent.TextAlign = ContentAlignment.MiddleLeft

            TxPrimarySplitPercent = New bsMask.bsDecimalTextBox
            ' Allows up to three integer digits and two decimals, such as 60.00.
            TxPrimarySplitPercent.InputMask = "##0.00"
            TxPrimarySplitPercent.Location = New Point(135, 174)
            TxPrimarySplitPercent.Size = New Size(70, 20)
            TxPrimarySplitPercent.TextAlign = HorizontalAlignment.Right

            LbSecondarySplitPercent = New Label
            LbSecondarySplitPercent.Location = New Point(15, 200)
            LbSecondarySplitPercent.Size = New Size(115, 20)
            LbSecondarySplitPercent.Text = "Secondary Split %:"
            LbSecondarySplitPercent.TextAlign = ContentAlignment.MiddleLeft

            TxSecondarySplitPercent = New bsMask.bsDecimalTextBox
            TxSecondarySplitPercent.InputMask = "##0.00"
            TxSecondarySplitPercent.Location = New Point(135, 200)
            TxSecondarySplitPercent.Size = New Size(70, 20)
            TxSecondarySplitPercent.TextAlign = HorizontalAlignment.Right
            ' The secondary percent and the provider checkbox start disabled because their values
            ' are derived, not typed.
            TxSecondarySplitPercent.Enabled = False

            ChSecondaryProviderRequired = New CheckBox
            ChSecondaryProviderRequired.Location = New Point(225, 148)
            ChSecondaryProviderRequired.Size = New Size(190, 20)
            ChSecondaryProviderRequired.Text = "Secondary Provider Required"
            ChSecondaryProviderRequired.Enabled = False

            Me.Controls.Add(ChSplitBillingEnabled)
            Me.Controls.Add(LbPairedSplitModifier)
            Me.Controls.Add(CmPairedSplitModifier)
            Me.Controls.Add(LbPrimarySplitPercent)
            Me.Controls.Add(TxPrimarySplitPercent)
            Me.Controls.Add(LbSecondarySplitPercent)
            Me.Controls.Add(TxSecondarySplitPercent)
            Me.Controls.Add(ChSecondaryProviderRequired)

            ' The grid goes to the back so the new controls are drawn on top of it.
            BxGrid.SendToBack()
            ChSplitBillingEnabled.BringToFront()
            LbPairedSplitModifier.BringToFront()
            CmPairedSplitModifier.BringToFront()
            LbPrimarySplitPercent.BringToFront()
            TxPrimarySplitPercent.BringToFront()
            LbSecondarySplitPercent.BringToFront()
            TxSecondarySplitPercent.BringToFront()
            ChSecondaryProviderRequired.BringToFront()

            AddHandler ChSplitBillingEnabled.CheckedChanged, AddressOf SplitBillingEnabledChanged
            AddHandler TxPrimarySplitPercent.ValueChanged, AddressOf PrimarySplitPercentChanged
        End If
    End Sub

    ''' <summary>
    ''' The stored SECSPLITPCT and ISSECPROVREQ values are not read; both are derived here, so a
    ''' stored PRIMSPLITPCT of 70 shows a secondary percent of 30.
    ''' </summary>
    Private Sub FillSplitBillingControls()
        ChSplitBillingEnabled.Checked = GetModifierBool("ISSPLITBILL")
        CmPairedSplitModifier.Value = GetModifierInt("IDPAIRSPLITMODIF")
        ' A null, missing, zero or negative primary percent clears both percent boxes.
        If IsModifierFieldBlank("PRIMSPLITPCT") Then
            TxPrimarySplitPercent.Text = ""
            TxSecondarySplitPercent.Text = ""
        Else
            TxPrimarySplitPercent.Value = GetModifierDec("PRIMSPLITPCT")
            RecalculateSecondarySplitPercent()
        End If
        RecalculateSecondarySplitPercent()
        ChSecondaryProviderRequired.Checked = ChSplitBillingEnabled.Checked
        SetSplitBillingFieldsEnabled()
    End Sub

    Private Sub SplitBillingEnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' SetSplitBillingFieldsEnabled then copies Checked into this box anyway, so unchecking
        ' split billing also clears it.
        If ChSplitBillingEnabled.Checked Then ChSecondaryProviderRequired.Checked = True
        RecalculateSecondarySplitPercent()
        SetSplitBillingFieldsEnabled()
    End Sub

    ''' <summary>
    ''' Has no parameters; the AddHandler call in InitializeSplitBillingControls binds it to the
    ''' ValueChanged event through VB's relaxed delegate conversion.
    ''' </summary>
    Private Sub PrimarySplitPercentChanged()
        RecalculateSecondarySplitPercent()
    End Sub

    ''' <summary>
    ''' A blank primary clears the secondary box; otherwise the secondary is 100 minus the primary,
    ''' limited to 0..100.
    ''' </summary>
    Private Sub RecalculateSecondarySplitPercent()
        If IsPrimarySplitPercentBlank() Then
            TxSecondarySplitPercent.Text = ""
            Exit Sub
        End If

        Dim secondarySplitPercent As Decimal = 100 - TxPrimarySplitPercent.Value
        ' For example, a primary of 70 gives 30, and a primary of 120 gives -20, which is raised
        ' to 0.
        If secondarySplitPercent < 0 Then secondarySplitPercent = 0
        If secondarySplitPercent > 100 Then secondarySplitPercent = 100
        TxSecondarySplitPercent.Value = secondarySplitPercent
    End Sub

    ''' <summary>
    ''' A box counts as blank when its text has no digit at all, so text made only of mask
    ''' placeholders is blank, while "0.00" is not.
    ''' </summary>
    Private Function IsPrimarySplitPercentBlank() As Boolean
        If TxPrimarySplitPercent Is Nothing Then Return True

        Dim txt As String = TxPrimarySplitPercent.Text
        Dim i As Integer
        For i = 0 To txt.Length - 1
            If Char.IsDigit(txt.Chars(i)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Both percent fields count as blank when their value is 0 or less, so a stored 0.00 loads as
    ''' empty; other fields are blank when their text trims to empty.
    ''' </summary>
    Private Function IsModifierFieldBlank(ByVal fieldName As String) As Boolean
        If rwModifier Is Nothing Then Return True
        If Not rwModifier.Table.Columns.Contains(fieldName) Then Return True
        If IsDBNull(rwModifier(fieldName)) Then Return True
        If fieldName = "PRIMSPLITPCT" OrElse fieldName = "SECSPLITPCT" Then
            Return CDec(rwModifier(fieldName)) <= 0
        End If
        Return rwModifier(fieldName).ToString.Trim = ""
    End Function

    Private Sub SetSplitBillingFieldsEnabled()
        ' The split fields are editable only when split billing is checked and the user has
        ' ENSETUP; the derived fields are always disabled.
        Dim canEdit As Boolean = ChSplitBillingEnabled.Checked AndAlso SC.GetRight("ENSETUP").CanAccess
        CmPairedSplitModifier.Enabled = canEdit
        TxPrimarySplitPercent.Enabled = canEdit
        TxSecondarySplitPercent.Enabled = False
        ChSecondaryProviderRequired.Checked = ChSplitBillingEnabled.Checked
        ChSecondaryProviderRequired.Enabled = False
    End Sub

    ''' <summary>
    ''' These getters return False or 0 for a missing row, column or value, so the form works
    ''' against tables that lack the split columns.
    ''' </summary>
    Private Function GetModifierBool(ByVal fieldName As String) As Boolean
        If rwModifier Is Nothing OrElse Not rwModifier.Table.Columns.Contains(fieldName) OrElse IsDBNull(rwModifier(fieldName)) Then Return False
        Return CBool(rwModifier(fieldName))
    End Function

    Private Function GetModifierInt(ByVal fieldName As String) As Integer
        If rwModifier Is Nothing OrElse Not rwModifier.Table.Columns.Contains(fieldName) OrElse IsDBNull(rwModifier(fieldName)) Then Return 0
        Return CInt(rwModifier(fieldName))
    End Function

    Private Function GetModifierDec(ByVal fieldName As String) As Decimal
        If rwModifier Is Nothing OrElse Not rwModifier.Table.Columns.Contains(fieldName) OrElse IsDBNull(rwModifier(fieldName)) Then Return 0
        Return CDec(rwModifier(fieldName))
    End Function

    ''' <summary>
    ''' Columns missing from the row are skipped without error.
    ''' </summary>
    Private Sub SetModifierField(ByVal fieldName As String, ByVal value As Object)
        If rwModifier IsNot Nothing AndAlso rwModifier.Table.Columns.Contains(fieldName) Then
            rwModifier(fieldName) = value
        End If
    End Sub

    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        TxCode.Focus()
    End Sub

    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
		Me.Close()
	End Sub

	Private Sub BtSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
		If Trim(TxCode.Text) = "" Then
			TxCode.Focus()
			Exit Sub
		End If

        ' Base fields are copied into the row before the split and uniqueness checks run, so an
        ' early exit below leaves these edits in the row unsaved.
        rwModifier("ID") = CurID
        rwModifier("CODE") = TxCode.Text
        rwModifier("NAME") = TxName.Text
        rwModifier("UNITADJ") = TxUnitAdj.Value
        rwModifier("UNITADJPER") = TxUnitAdjPer.Value


        ' Checked only when split billing is on: a paired modifier must be chosen, and the primary
        ' percent must be blank or strictly between 0 and 100, so 100 is rejected while 99.99
        ' passes and gives 0.01.
        If ChSplitBillingEnabled.Checked Then
            If CmPairedSplitModifier.Value <= 0 Then
                MsgBox("Select a paired split modifier.", CStl(vbExclamation), "Save Modifier")
                CmPairedSplitModifier.Focus()
                Exit Sub
            End If
            If Not IsPrimarySplitPercentBlank() Then
                If (TxPrimarySplitPercent.Value <= 0 OrElse TxPrimarySplitPercent.Value >= 100) Then
                    MsgBox("Primary Split Percent must be blank or greater than 0 and less than 100.",
                           CStl(vbExclamation), "Save Modifier")
                    TxPrimarySplitPercent.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' Recomputing here makes the saved secondary percent match the primary even if no change
        ' event has fired.
        RecalculateSecondarySplitPercent()

        SetModifierField("ISSPLITBILL", ChSplitBillingEnabled.Checked)
        ' The flag and the paired id are stored even when split billing is off, so an unchecked
        ' modifier keeps its last pairing.
        SetModifierField("IDPAIRSPLITMODIF", CmPairedSplitModifier.Value)
        ' A blank primary stores NULL in both percent columns rather than 0.
        If IsPrimarySplitPercentBlank() Then
            SetModifierField("PRIMSPLITPCT", DBNull.Value)
            SetModifierField("SECSPLITPCT", DBNull.Value)
        Else
            SetModifierField("PRIMSPLITPCT", TxPrimarySplitPercent.Value)
            SetModifierField("SECSPLITPCT", TxSecondarySplitPercent.Value)
        End If
        ' Stored equal to the split flag, which matches how the checkbox mirrors it.
        SetModifierField("ISSECPROVREQ", ChSplitBillingEnabled.Checked)

        ' Only new records are checked for a duplicate code, and the check uses the trimmed code
        ' while the row keeps the untrimmed text.
        If Mode = C_NEW Then
            If DM.Modifier.ValueIsNotUnique("CODE", Trim(TxCode.Text), 0) Then
                MsgBox("Code " & Trim(TxCode.Text) & "  already exist, please enter another", CStl(vbExclamation), "Save New Modifier")
                TxCode.Focus()
                Exit Sub
            End If
        End If

        ' The id that SaveRowById returns replaces CurID, so after DialogResult OK a caller can
        ' read the new record's id through GetModifierID.
        CurID = DM.Modifier.SaveRowById(rwModifier, CurID)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Public Function GetModifierID() As Integer
        Return CurID
    End Function

End Class
