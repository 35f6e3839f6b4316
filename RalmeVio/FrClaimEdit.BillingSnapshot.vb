' Saves a claim's service lines and detects billing-relevant edits by comparing two snapshots of
' the claim. SaveDataServices pushes the insurance bill type onto each service-line control, then
' deletes or saves every line. CaptureClaimBillingSnapshot reads the claim row and its TRANSACT
' rows from the database into a ClaimBillingSnapshot. GetDetectedSimilarClaimBillingChanges
' compares OriginalClaimBillingSnapshot, which must already hold an earlier capture, with a fresh
' capture. Both sides are normalized to text before comparing, and each difference becomes a
' ClaimBillingChange with a readable field name from GetBillingChangeDisplayName.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Automation
Imports ExtAPI
Imports Telerik.ReportViewer.WinForms
Imports Telerik.WinControls

Partial Public Class FrClaimEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Writes every service-line control on the claim: deleted lines remove their TRANSACT row, and
    ''' the others are saved and get their new id back.
    ''' </summary>
    Public Function SaveDataServices() As Boolean
        Dim IdInsurDetails As Integer
        Dim IdInsur As Integer
        Dim IsPapperClaim As Boolean = False

        'SERVICES
        IdInsurDetails = Me.GetSelectedBillingInsurDetailsId
        ' The claim counts as a paper claim only when the selected billing insurance detail leads
        ' to an insurance whose BILLTYPE, trimmed and upper-cased, is "PAPER". With no selection,
        ' it stays False.
        If IdInsurDetails > 0 Then
            IdInsur = 0
            IdInsur = DM.InsurDetails.GetFieldIntegerById(IdInsurDetails, "IDINSUR")
            If IdInsur > 0 Then IsPapperClaim = IIf(DM.Insur.GetFieldStringById(IdInsur, "BILLTYPE").Trim.ToUpper = "PAPER", True, False)
        End If

        For Each UserControl As Control In FlowLayoutPanelServices.Controls
            If TypeOf (UserControl) Is CtlServiceLine Then
                DirectCast(UserControl, CtlServiceLine).IsPaperClaim = IsPapperClaim
                ' A line is marked as having no insurance when no billing insurance detail is
                ' selected (id 0 or less).
                DirectCast(UserControl, CtlServiceLine).IsClaimNoInsur = Not (IdInsurDetails > 0)
                If DirectCast(UserControl, CtlServiceLine).IsDeleted Then
                    ' A deleted line that was never saved has IdTransact 0, has no row, and so
                    ' needs no delete.
                    If DirectCast(UserControl, CtlServiceLine).dp.IdTransact > 0 Then DM.Transact.DeleteRowById(DirectCast(UserControl, CtlServiceLine).dp.IdTransact)
                Else
                    ' The id from AddOneLine is stored back in the line's dp, so a later delete of
                    ' the same line can find its row through IdTransact.
                    If DirectCast(UserControl, CtlServiceLine).SaveData Then DirectCast(UserControl, CtlServiceLine).dp.IdTransact = AddOneLine(DirectCast(UserControl, CtlServiceLine).dp)
                End If
            End If
        Next UserControl

        ' Always returns True; a line whose SaveData returns False is skipped without reporting
        ' it.
        Return True
    End Function

    ''' <summary>
    ''' Builds a snapshot of the claim's billing fields and service lines as they are stored in the
    ''' database. An unsaved claim (IdClaim 0 or less) gives an empty snapshot.
    ''' </summary>
    Private Function CaptureClaimBillingSnapshot() As ClaimBillingSnapshot
        Dim Snapshot As New ClaimBillingSnapshot
        If Me.IdClaim <= 0 Then Return Snapshot

        Dim ClaimRow As DataRow
        ' The column list here must match GetV1ClaimBillingSnapshotFields; a field listed there
        ' but not selected here is silently left out of the snapshot.
        ClaimRow = DM.GetDataRow("SELECT IDINSUR, IDINSURDET, IDINSURPRI, IDINSURSEC, IDINSURTER, IDPRIORAUT, IDREFPROV, IDCLACON, CURRILLNES, CASUALITYNUMBER, FIRSTDATE, LOCDATE, IDSTATE, CONDINDEX, CONDITIONINDICATOR, BOX10D, BOX19, IDCLMFREQ, CLMFREQREF, TOTALCHARG, CURILLNESSQUALIFIER, OTHERDATEQUALIFIER, IDDIAGNOS1, IDDIAGNOS2, IDDIAGNOS3, IDDIAGNOS4, IDDIAGNOS5, IDDIAGNOS6, IDDIAGNOSG, IDDIAGNOSH, IDDIAGNOSI, IDDIAGNOSJ, IDDIAGNOSK, IDDIAGNOSL FROM CLAIMS WHERE ID = " + Me.IdClaim.ToString)
        If ClaimRow IsNot Nothing Then
            For Each ClaimField As String In GetV1ClaimBillingSnapshotFields()
                ' The Columns.Contains check skips "PRIORAUT.CODE" and "REFPROV.CODE", which are
                ' not columns; they are filled from lookups just below.
                If ClaimRow.Table.Columns.Contains(ClaimField) Then Snapshot.ClaimValues(ClaimField) = ClaimRow(ClaimField)
            Next ClaimField
            ' Storing the lookup code next to the id means a change to the code text of the same
            ' id also shows as a change. An id of 0 stores "".
            Snapshot.ClaimValues("PRIORAUT.CODE") = GetLookupCodeForBillingSnapshot("PRIORAUT", GetDataRowInt(ClaimRow, "IDPRIORAUT"))
            Snapshot.ClaimValues("REFPROV.CODE") = GetLookupCodeForBillingSnapshot("PHYS", GetDataRowInt(ClaimRow, "IDREFPROV"))
        End If

        Dim TransactData As DataView
        ' ORDER BY ID gives the lines a stable order, so LineIndex is the line's 0-based position
        ' in ascending TRANSACT.ID order.
        TransactData = DM.GetData("SELECT ID, IDPROCCODE, IDMODIF1, IDMODIF2, IDMODIF3, IDMODIF4, IDSERVPL, IDDIAGNOS, IDDIAGNOS2, IDDIAGNOS3, IDDIAGNOS4, IDDIAGNOS5, IDDIAGNOS6, IDDIAGNOSG, IDDIAGNOSH, IDDIAGNOSI, IDDIAGNOSJ, IDDIAGNOSK, IDDIAGNOSL, UNITSCHARG, UNITSDAYS FROM TRANSACT WHERE IDCLAIMS = " + Me.IdClaim.ToString + " ORDER BY ID", True)
        If TransactData IsNot Nothing Then
            For row As Integer = 0 To TransactData.Count - 1
                Dim ServiceLine As New ClaimBillingServiceLineSnapshot()
                ServiceLine.LineIndex = row
                ServiceLine.TransactId = GetDataRowInt(TransactData(row).Row, "ID")
                For Each TransactField As String In GetV1ServiceLineBillingSnapshotFields()
                    If TransactData(row).Row.Table.Columns.Contains(TransactField) Then ServiceLine.Values(TransactField) = TransactData(row).Item(TransactField)
                Next TransactField
                Snapshot.ServiceLines.Add(ServiceLine)
            Next row
        End If

        Return Snapshot
    End Function

    ''' <summary>
    ''' Compares the stored original snapshot with a new capture and returns one change per
    ''' differing field. Claim fields use line index -1, and service-line fields use the original
    ''' line's index and TRANSACT.ID.
    ''' </summary>
    Private Function GetDetectedSimilarClaimBillingChanges() As List(Of ClaimBillingChange)
        Dim Changes As New List(Of ClaimBillingChange)
        ' Without an original snapshot or a saved claim, there is nothing to compare, so the list
        ' is empty.
        If Me.OriginalClaimBillingSnapshot Is Nothing OrElse Me.IdClaim <= 0 Then Return Changes

        Dim CurrentSnapshot As ClaimBillingSnapshot
        ' The current side is read from the database, so only edits already written to CLAIMS and
        ' TRANSACT are detected.
        CurrentSnapshot = CaptureClaimBillingSnapshot()

        For Each ClaimField As String In GetV1ClaimBillingSnapshotFields()
            Dim oldValue As Object = Nothing
            Dim currentValue As Object = Nothing
            ' TryGetValue leaves Nothing for a missing key, which normalizes to "", so a key
            ' missing on one side and blank on the other is not a change.
            Me.OriginalClaimBillingSnapshot.ClaimValues.TryGetValue(ClaimField, oldValue)
            CurrentSnapshot.ClaimValues.TryGetValue(ClaimField, currentValue)
            AddDetectedBillingChangeIfNeeded(Changes, "Claim", -1, ClaimField, oldValue, currentValue)
        Next ClaimField

        ' Runs over the longer of the two line lists. For example, 3 original and 2 current lines
        ' give indexes 0 to 2.
        For LineIndex As Integer = 0 To Math.Max(Me.OriginalClaimBillingSnapshot.ServiceLines.Count, CurrentSnapshot.ServiceLines.Count) - 1
            Dim OriginalLine As ClaimBillingServiceLineSnapshot = GetSnapshotLineByIndex(Me.OriginalClaimBillingSnapshot, LineIndex)
            Dim CurrentLine As ClaimBillingServiceLineSnapshot = Nothing
            ' Match by TRANSACT.ID first, so a line whose position moved between snapshots is
            ' still compared with itself. Fall back to position only when the id is 0; a line
            ' whose id is no longer present is treated as removed.
            If OriginalLine IsNot Nothing AndAlso OriginalLine.TransactId > 0 Then CurrentLine = GetSnapshotLineByTransactId(CurrentSnapshot, OriginalLine.TransactId)
            If CurrentLine Is Nothing AndAlso (OriginalLine Is Nothing OrElse OriginalLine.TransactId <= 0) Then CurrentLine = GetSnapshotLineByIndex(CurrentSnapshot, LineIndex)
            ' Lines without a partner add no changes. Because OriginalLine is Nothing past the
            ' original count, newly added lines are never reported here.
            If OriginalLine Is Nothing OrElse CurrentLine Is Nothing Then Continue For
            For Each TransactField As String In GetV1ServiceLineBillingSnapshotFields()
                Dim oldValue As Object = Nothing
                Dim currentValue As Object = Nothing
                OriginalLine.Values.TryGetValue(TransactField, oldValue)
                CurrentLine.Values.TryGetValue(TransactField, currentValue)
                AddDetectedBillingChangeIfNeeded(Changes, "ServiceLine", LineIndex, OriginalLine.TransactId, TransactField, oldValue, currentValue)
            Next TransactField
        Next LineIndex

        Return Changes
    End Function

    ''' <summary>
    ''' Claim-scope overload; it records TransactId 0 because claim fields belong to no TRANSACT
    ''' row.
    ''' </summary>
    Private Sub AddDetectedBillingChangeIfNeeded(changes As List(Of ClaimBillingChange), scope As String, lineIndex As Integer, fieldName As String, oldValue As Object, newValue As Object)
        AddDetectedBillingChangeIfNeeded(changes, scope, lineIndex, 0, fieldName, oldValue, newValue)
    End Sub

    ''' <summary>
    ''' Adds a change only when the normalized texts differ, and it stores the normalized text
    ''' rather than the raw values, so null, DBNull and blank all read as "".
    ''' </summary>
    Private Sub AddDetectedBillingChangeIfNeeded(changes As List(Of ClaimBillingChange), scope As String, lineIndex As Integer, transactId As Integer, fieldName As String, oldValue As Object, newValue As Object)
        Dim oldText As String = NormalizeBillingSnapshotValue(oldValue)
        Dim newText As String = NormalizeBillingSnapshotValue(newValue)
        If oldText = newText Then Return

        Dim Change As New ClaimBillingChange()
        Change.Scope = scope
        Change.LineIndex = lineIndex
        Change.TransactId = transactId
        Change.FieldName = fieldName
        Change.DisplayName = GetBillingChangeDisplayName(fieldName, scope)
        Change.OldValue = oldText
        Change.NewValue = newText
        changes.Add(Change)
    End Sub

    ''' <summary>
    ''' Matches on the stored LineIndex field, not on the position in the list, although
    ''' CaptureClaimBillingSnapshot makes the two the same.
    ''' </summary>
    Private Function GetSnapshotLineByIndex(snapshot As ClaimBillingSnapshot, lineIndex As Integer) As ClaimBillingServiceLineSnapshot
        If snapshot Is Nothing Then Return Nothing
        For Each ServiceLine As ClaimBillingServiceLineSnapshot In snapshot.ServiceLines
            If ServiceLine.LineIndex = lineIndex Then Return ServiceLine
        Next
        Return Nothing
    End Function

    Private Function GetSnapshotLineByTransactId(snapshot As ClaimBillingSnapshot, transactId As Integer) As ClaimBillingServiceLineSnapshot
        ' An id of 0 or less never matches, so unsaved lines can only be paired by position.
        If snapshot Is Nothing OrElse transactId <= 0 Then Return Nothing
        For Each ServiceLine As ClaimBillingServiceLineSnapshot In snapshot.ServiceLines
            If ServiceLine.TransactId = transactId Then Return ServiceLine
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' This list drives both the capture and the comparison of claim fields. A new field also has
    ''' to be added to the CLAIMS SELECT in CaptureClaimBillingSnapshot and, for a readable name, to
    ''' GetBillingChangeDisplayName.
    ''' </summary>
    Private Function GetV1ClaimBillingSnapshotFields() As String()
        Return New String() {
            "IDINSUR", "IDINSURDET", "IDINSURPRI", "IDINSURSEC", "IDINSURTER",
            "IDPRIORAUT", "IDREFPROV", "IDCLACON", "CURRILLNES", "CASUALITYNUMBER", "FIRSTDATE", "LOCDATE",
            "IDSTATE", "CONDINDEX", "CONDITIONINDICATOR", "BOX10D", "BOX19",
            "IDCLMFREQ", "CLMFREQREF", "TOTALCHARG",
            "CURILLNESSQUALIFIER", "OTHERDATEQUALIFIER",
            "PRIORAUT.CODE", "REFPROV.CODE",
            "IDDIAGNOS1", "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6",
            "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL"
        }
    End Function

    ''' <summary>
    ''' ID is left out on purpose: it is the line's identity, used for matching and not compared as
    ''' a value. New fields also need the TRANSACT SELECT in CaptureClaimBillingSnapshot.
    ''' </summary>
    Private Function GetV1ServiceLineBillingSnapshotFields() As String()
        Return New String() {
            "IDPROCCODE", "IDMODIF1", "IDMODIF2", "IDMODIF3", "IDMODIF4", "IDSERVPL", "IDDIAGNOS",
            "IDDIAGNOS2", "IDDIAGNOS3", "IDDIAGNOS4", "IDDIAGNOS5", "IDDIAGNOS6",
            "IDDIAGNOSG", "IDDIAGNOSH", "IDDIAGNOSI", "IDDIAGNOSJ", "IDDIAGNOSK", "IDDIAGNOSL",
            "UNITSCHARG", "UNITSDAYS"
        }
    End Function

    ''' <summary>
    ''' Turns a value into comparable text. Nothing and DBNull become "", dates become day-only
    ''' text, and anything else is its trimmed ToString, so " 12 " and the integer 12 both become
    ''' "12".
    ''' </summary>
    Private Function NormalizeBillingSnapshotValue(value As Object) As String
        If value Is Nothing OrElse value Is DBNull.Value Then Return ""
        If TypeOf (value) Is DateTime Then
            Dim DateValue As DateTime = CType(value, DateTime)
            ' A value equal to either empty date (12/30/1899 or the claim window's 1/1/1900)
            ' normalizes to an empty string, so it compares equal to NULL, Nothing or a blank field.
            If DateToEmptyString(DateValue) = "" Then Return ""
            ' Only the date part is kept, so two values on the same day with different times
            ' compare equal.
            Return DateValue.ToString("yyyy-MM-dd")
        End If
        Return value.ToString.Trim
    End Function

    ''' <summary>
    ''' Returns the trimmed CODE of the row with this id, with IFNULL turning a NULL code into "".
    ''' An id of 0 or less returns "" without a query.
    ''' </summary>
    Private Function GetLookupCodeForBillingSnapshot(tableName As String, idValue As Integer) As String
        If idValue <= 0 Then Return ""
        Return DM.GetDataFieldString("SELECT IFNULL(CODE,'') FROM " + tableName + " WHERE ID = " + idValue.ToString).Trim
    End Function

    ''' <summary>
    ''' Matching is case- and space-insensitive. An unknown field returns its name unchanged,
    ''' untrimmed.
    ''' </summary>
    Private Function GetBillingChangeDisplayName(fieldName As String, scope As String) As String
        Select Case fieldName.Trim.ToUpper
            Case "IDPRIORAUT" : Return "Prior Authorization"
            Case "IDINSUR", "IDINSURDET", "IDINSURPRI", "IDINSURSEC", "IDINSURTER" : Return "Insurance"
            Case "PRIORAUT.CODE" : Return "Prior Authorization Code"
            Case "IDREFPROV" : Return "Referral Provider"
            Case "REFPROV.CODE" : Return "Referral Provider Code"
            Case "IDCLACON" : Return "Claim Condition"
            Case "CURRILLNES" : Return "Current Illness Date"
            Case "CASUALITYNUMBER" : Return "Casualty Number"
            Case "FIRSTDATE" : Return "First Date"
            Case "LOCDATE" : Return "Accident Date"
            Case "IDSTATE" : Return "Accident State"
            Case "CONDINDEX" : Return "Condition Index"
            Case "CONDITIONINDICATOR" : Return "Condition Indicator"
            Case "BOX10D" : Return "Box 10D"
            Case "BOX19" : Return "Box 19"
            Case "IDCLMFREQ" : Return "Claim Frequency"
            Case "CLMFREQREF" : Return "Claim Frequency Reference"
            Case "TOTALCHARG" : Return "Total Charge"
            Case "CURILLNESSQUALIFIER" : Return "Current Illness Qualifier"
            Case "OTHERDATEQUALIFIER" : Return "Other Date Qualifier"
            Case "IDPROCCODE" : Return "CPT / Procedure"
            Case "IDMODIF1" : Return "Modifier 1"
            Case "IDMODIF2" : Return "Modifier 2"
            Case "IDMODIF3" : Return "Modifier 3"
            Case "IDMODIF4" : Return "Modifier 4"
            Case "IDSERVPL" : Return "POS"
            Case "UNITSCHARG" : Return "Charge"
            Case "UNITSDAYS" : Return "Units"
            ' On a service line, the diagnosis columns are pointers into the claim's diagnosis
            ' codes, so the same letter gets a different label by scope. The line's IDDIAGNOS and
            ' the claim's IDDIAGNOS1 both stand for A.
            Case "IDDIAGNOS", "IDDIAGNOS1" : Return If(scope = "ServiceLine", "Diagnosis Pointer A", "Diagnosis Code A")
            Case "IDDIAGNOS2" : Return If(scope = "ServiceLine", "Diagnosis Pointer B", "Diagnosis Code B")
            Case "IDDIAGNOS3" : Return If(scope = "ServiceLine", "Diagnosis Pointer C", "Diagnosis Code C")
            Case "IDDIAGNOS4" : Return If(scope = "ServiceLine", "Diagnosis Pointer D", "Diagnosis Code D")
            Case "IDDIAGNOS5" : Return If(scope = "ServiceLine", "Diagnosis Pointer E", "Diagnosis Code E")
            Case "IDDIAGNOS6" : Return If(scope = "ServiceLine", "Diagnosis Pointer F", "Diagnosis Code F")
            Case "IDDIAGNOSG" : Return If(scope = "ServiceLine", "Diagnosis Pointer G", "Diagnosis Code G")
            Case "IDDIAGNOSH" : Return If(scope = "ServiceLine", "Diagnosis Pointer H", "Diagnosis Code H")
            Case "IDDIAGNOSI" : Return If(scope = "ServiceLine", "Diagnosis Pointer I", "Diagnosis Code I")
            Case "IDDIAGNOSJ" : Return If(scope = "ServiceLine", "Diagnosis Pointer J", "Diagnosis Code J")
            Case "IDDIAGNOSK" : Return If(scope = "ServiceLine", "Diagnosis Pointer K", "Diagnosis Code K")
            Case "IDDIAGNOSL" : Return If(scope = "ServiceLine", "Diagnosis Pointer L", "Diagnosis Code L")
            Case Else : Return fieldName
        End Select
    End Function

    ''' <summary>
    ''' Does nothing for a null or empty list. Only ServiceLine changes build a text here;
    ''' claim-scope changes are passed over.
    ''' </summary>
    Private Sub WriteSimilarClaimBillingChangeDebug(changes As List(Of ClaimBillingChange))
        If changes Is Nothing OrElse changes.Count = 0 Then Return

        For Each Change As ClaimBillingChange In changes
            If Change.Scope = "ServiceLine" Then
                'Line table debug uses the persisted TRANSACT.ID. This is the canonical
                'SQL identity and must never be swapped for a grid/list row position.
                Dim ServiceLineDebug As String = "Service line " + (Change.LineIndex + 1).ToString + " [TRANSACT.ID=" + Change.TransactId.ToString + "] "
            End If
        Next Change
    End Sub
End Class
