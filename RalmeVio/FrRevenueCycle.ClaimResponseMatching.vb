' Matches claim-response rows to internal claims when no direct link exists. It looks up claims
' whose patient account number and balance agree with the response, then confirms that the
' patient's stored names appear as whole words in the response's patient name. Both sides of the
' name check are reduced to uppercase letters and digits joined by single spaces. The same class
' also handles action buttons: bulk adjustment (with a pay type created on demand), adding notes,
' and opening proof of service. It also restores grid selection by claim ID and builds labels and
' dividers on a host control.
Imports System.Drawing.Drawing2D
Imports System.Diagnostics
Imports CodeProject.ObjectListView
Imports RalmeVio.Reports
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.Net.Mail
Imports ClosedXML
Imports ClosedXML.Excel

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Returns 0 when the row is missing, the account number is blank, or no candidate passes the
    ''' name check. Otherwise it returns the highest-ID claim whose patient PAN (trimmed) equals the
    ''' account number and whose balance lies within one cent of the response amount.
    ''' </summary>
    Private Function FindClaimResponseFallbackClaimId(ByVal row As DataRowView) As Integer
        If row Is Nothing Then Return 0

        Dim accountNumber As String = ClaimField(row, "PATIENTACCOUNTNUMBER").Trim()
        If accountNumber.Length = 0 Then Return 0

        Dim amount As Decimal = 0D
        ' If AMOUNT does not parse, amount stays 0, so only claims with a balance under 0.01 in
        ' absolute terms qualify.
        Decimal.TryParse(ClaimField(row, "AMOUNT"), amount)

        ' The amount is formatted with the invariant culture so the decimal separator is always a
        ' period. For example, 125.5 becomes "125.50", which matches a balance of 125.505 but not
        ' 125.52. Sorting by ID descending makes the first passing row the newest claim.
        Dim searchResult As DataView = Main.DM.GetData("SELECT C.ID, C.IDPATIENT, P.LASTNAME, P.FIRSTNAME " &
                                                       "FROM CLAIMS C LEFT JOIN PATIENT1 P ON P.ID = C.IDPATIENT " &
                                                       "WHERE TRIM(P.PAN) = " & SqlText(accountNumber) &
                                                       " AND ABS(C.BALANCE - " & amount.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & ") < 0.01 " &
                                                       "ORDER BY C.ID DESC", True)
        If searchResult Is Nothing Then Return 0

        ' Candidates are checked in query order and the first one whose names fit wins, so an
        ' older claim is returned only when every newer one fails.
        For i As Integer = 0 To searchResult.Count - 1
            If ClaimResponsePatientMatchesClaimRow(row, searchResult(i).Row) Then
                Return CInt(searchResult(i)("ID"))
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' A blank response name counts as a match. A missing or null name column is skipped, so a
    ''' claim row with no names is accepted. Each non-blank name must occur as whole words. For
    ''' example, "Smith, John A" normalizes to "SMITH JOHN A": last name "Smith" passes, but first
    ''' name "Jo" fails.
    ''' </summary>
    Private Function ClaimResponsePatientMatchesClaimRow(ByVal row As DataRowView, ByVal claimRow As System.Data.DataRow) As Boolean
        If row Is Nothing OrElse claimRow Is Nothing Then Return False

        Dim responseName As String = NormalizeClaimResponseName(ClaimField(row, "PATIENTNAME"))
        If responseName.Trim().Length = 0 Then Return True

        Dim lastName As String = ""
        If claimRow.Table.Columns.Contains("LASTNAME") AndAlso Not IsDBNull(claimRow("LASTNAME")) Then
            lastName = NormalizeClaimResponseName(claimRow("LASTNAME").ToString())
        End If

        Dim firstName As String = ""
        If claimRow.Table.Columns.Contains("FIRSTNAME") AndAlso Not IsDBNull(claimRow("FIRSTNAME")) Then
            firstName = NormalizeClaimResponseName(claimRow("FIRSTNAME").ToString())
        End If

        If lastName.Trim().Length > 0 AndAlso Not NameContainsToken(responseName, lastName) Then Return False
        If firstName.Trim().Length > 0 AndAlso Not NameContainsToken(responseName, firstName) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Applies the same rules as ClaimResponsePatientMatchesClaimRow, but reads the stored names
    ''' from the response row's own MATCHEDPATLASTNAME and MATCHEDPATFIRSTNAME columns.
    ''' </summary>
    Private Function ClaimResponsePatientMatchesInternalClaim(ByVal row As DataRowView) As Boolean
        If row Is Nothing Then Return False
        Dim responseName As String = NormalizeClaimResponseName(ClaimField(row, "PATIENTNAME"))
        If responseName.Trim().Length = 0 Then Return True
        Dim lastName As String = NormalizeClaimResponseName(ClaimField(row, "MATCHEDPATLASTNAME"))
        Dim firstName As String = NormalizeClaimResponseName(ClaimField(row, "MATCHEDPATFIRSTNAME"))
        If lastName.Trim().Length > 0 AndAlso Not NameContainsToken(responseName, lastName) Then Return False
        If firstName.Trim().Length > 0 AndAlso Not NameContainsToken(responseName, firstName) Then Return False
        Return True
    End Function

    Private Function NameContainsToken(ByVal nameText As String, ByVal token As String) As Boolean
        ' Padding both strings with spaces limits matches to whole words. A multi-word token such
        ' as "VAN DYKE" must appear as consecutive words, so "SMITH" does not match inside
        ' "SMITHSON".
        Return (" " & nameText & " ").Contains(" " & token & " ")
    End Function

    ''' <summary>
    ''' Every non-letter, non-digit character becomes a space, and text is uppercased with the
    ''' invariant culture. For example, "O'Brien-Smith, Ann" becomes "O BRIEN SMITH ANN". Because
    ''' both sides go through this function, punctuation differences do not prevent a match.
    ''' </summary>
    Private Function NormalizeClaimResponseName(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder()
        Dim text As String = value.ToUpperInvariant()
        For i As Integer = 0 To text.Length - 1
            Dim c As Char = text(i)
            If Char.IsLetterOrDigit(c) Then
                sb.Append(c)
            Else
                sb.Append(" "c)
            End If
        Next
        ' Splitting with RemoveEmptyEntries and rejoining collapses runs of spaces and trims the
        ' ends.
        Return String.Join(" ", sb.ToString().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    ''' <summary>
    ''' Requires at least one selected row. If no pay type is chosen, it fills in the Administrative
    ''' Cleanup type, which may prompt the user to create it. It stops if that value still is not
    ''' positive (the user declined or the save failed); otherwise it hands off to the normal adjust
    ''' handler.
    ''' </summary>
    Private Sub BtActionBulkAdjust_Click(sender As Object, e As EventArgs)
        If GridClaims.SelectedRows.Count = 0 Then Return
        If CmType.Value <= 0 Then
            CmType.Value = GetAdminCleanupPayTypeId()
        End If
        If CmType.Value <= 0 Then Return
        BtAdjust_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Looks for an existing pay type by trimmed, case-insensitive name and returns the first
    ''' match. If none exists, it asks the user and, on Yes, saves a new row with ID 0. It returns
    ''' the save result and reloads CmType when that result is positive. It returns 0 if the user
    ''' declines.
    ''' </summary>
    Private Function GetContractualWriteOffPayTypeId() As Integer
        Dim searchText As String = "Contractual Write-Off"
        Dim data As DataView = Main.DM.GetData("select ID, NAME from PAYTYPE")
        If data IsNot Nothing Then
            For Each r As DataRow In data.Table.Rows
                If r("NAME").ToString().Trim().ToUpper() = searchText.ToUpper() Then
                    Return CInt(r("ID"))
                End If
            Next
        End If

        If MessageBox.Show("A ""Contractual Write-Off"" adjustment type is required to process this transaction. Would you like to create it now?",
                           "Missing Adjustment Type",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
            Return 0
        End If

        Dim ft As DataRow = Main.DM.PayType.GetRowAddById(0)
        ft("NAME") = searchText
        Dim n As Integer = Main.DM.PayType.SaveRowById(ft, 0)
        If n > 0 Then CmType.ReloadData()

        Return n
    End Function

    ''' <summary>
    ''' Follows the same lookup-or-create pattern as GetContractualWriteOffPayTypeId, for the
    ''' Administrative Cleanup type used by bulk adjustment.
    ''' </summary>
    Private Function GetAdminCleanupPayTypeId() As Integer
        Dim searchText As String = "Administrative Cleanup"
        Dim data As DataView = Main.DM.GetData("select ID, NAME from PAYTYPE")
        If data IsNot Nothing Then
            For Each r As DataRow In data.Table.Rows
                If r("NAME").ToString().Trim().ToUpper() = searchText.ToUpper() Then
                    Return CInt(r("ID"))
                End If
            Next
        End If

        If MessageBox.Show("Action Center cleanup requires an ""Administrative Cleanup"" adjustment type. Would you like to create it now?",
                           "Missing Adjustment Type",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
            Return 0
        End If

        Dim ft As DataRow = Main.DM.PayType.GetRowAddById(0)
        ft("NAME") = searchText
        Dim n As Integer = Main.DM.PayType.SaveRowById(ft, 0)
        If n > 0 Then CmType.ReloadData()

        Return n
    End Function

    Private Sub BtActionAddNote_Click(sender As Object, e As EventArgs)
        If GetSelectedClaimView() Is Nothing Then Return
        ' The grid for the selected claim is reloaded only when saving the note reports success.
        If SaveNoteToSelectedClaims("Add Note", "") Then
            LoadDataGridPaynadj(GridClaims.GetSelectedId())
        End If
    End Sub

    Private Sub BtActionBulkAddNote_Click(sender As Object, e As EventArgs)
        ' Unlike the single-claim version, this ignores the result and reloads nothing.
        Call SaveNoteToSelectedClaims("Bulk Add Note", "")
    End Sub

    Private Sub BtActionProofService_Click(sender As Object, e As EventArgs)
        Dim row As DataRowView = GetSelectedClaimView()
        If row Is Nothing Then Return
        Dim pid As Integer = CInt(ClaimField(row, "IDPATIENT"))
        Dim frProof As New FrProofOfService()
        frProof.SelectPatientById(pid)
        Main.RF.Run(frProof)
    End Sub

    ''' <summary>
    ''' Selects only the grid row bound to the given claim ID, skipping patient group rows and rows
    ''' with a null ID. If no row matches, the current cell is cleared.
    ''' </summary>
    Private Sub RestoreFocusAfterFollowUpHelper(ByVal idClaim As Integer)
        If GridClaims Is Nothing Then Return

        Dim targetRow As DataGridViewRow
        Try
            targetRow = Nothing
            For Each gridRow As DataGridViewRow In GridClaims.Rows
                Dim rowView As DataRowView = TryCast(gridRow.DataBoundItem, DataRowView)
                If rowView IsNot Nothing AndAlso Not IsPatientGroupRow(rowView) AndAlso rowView.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(rowView("ID")) AndAlso CInt(rowView("ID")) = idClaim Then
                    targetRow = gridRow
                    Exit For
                End If
            Next

            GridClaims.ClearSelection()
            If targetRow IsNot Nothing Then
                targetRow.Selected = True
                SetCurrentCellToFirstVisibleColumn(targetRow)
            Else
                GridClaims.CurrentCell = Nothing
            End If
            GridClaims.Focus()
        Catch ex As Exception
        End Try

        UpdateSelectedClaimContext()
        If IsBulkModeActive Then
            UpdateBulkSelectionButtonStates()
        End If
    End Sub

    ''' <summary>
    ''' Creates a fixed-size, left-aligned label in the form's font family at the given size. The
    ''' label takes the host's back color so it blends in, is added to the host, and is returned so
    ''' the caller can adjust it further.
    ''' </summary>
    Private Function AddFollowUpModernLabel(ByVal host As System.Windows.Forms.Control, ByVal labelText As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal labelColor As Color, ByVal fontSize As Single, ByVal bold As Boolean) As System.Windows.Forms.Label
        Dim lbl As New System.Windows.Forms.Label()
        lbl.AutoSize = False
        lbl.SetBounds(x, y, w, h)
        lbl.Text = labelText
        lbl.BackColor = host.BackColor
        lbl.ForeColor = labelColor
        lbl.Font = New System.Drawing.Font(Me.Font.FontFamily, fontSize, If(bold, FontStyle.Bold, FontStyle.Regular))
        lbl.TextAlign = ContentAlignment.MiddleLeft
        host.Controls.Add(lbl)
        Return lbl
    End Function

    ''' <summary>
    ''' Draws a filled label as a line; w and h set its length and thickness.
    ''' </summary>
    Private Sub AddFollowUpDivider(ByVal host As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        Dim divider As New System.Windows.Forms.Label()
        divider.SetBounds(x, y, w, h)
        divider.BackColor = Color.FromArgb(226, 232, 240)
        host.Controls.Add(divider)
    End Sub

End Class
