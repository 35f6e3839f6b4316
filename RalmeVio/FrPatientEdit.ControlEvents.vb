' Handles the toolbar, tab, grid and field events of the patient edit form, and opens the claim,
' payment, transaction, note, document and schedule windows for the current patient. Most actions
' need a saved patient: they either return while IdPatient is below 1, or first validate and save
' the form through the same path (ValidateData, SaveInsurance, SavePatientDefaults or
' SaveTempPatient). New-claim buttons run PrepareNewClaim, then open the claim window through
' RF.Run, then FinishNewClaim, which decides whether the form stays open. The flags lCopy,
' IsDataChanged, lNewPan, IsInsTableChanged and FormMode are shared with the rest of the class and
' are reset here once a patient has been saved.
Imports System.Data.SqlClient
Imports System.IO
Imports ClosedXML
Imports ClosedXML.Excel
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports LogicNP.CryptoLicensing

Partial Public Class FrPatientEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Validates and saves enough of the patient for a claim to be attached, and reports through
    ''' lWasNewPatient whether the patient had no database id on entry; returns False if the demo
    ''' cap or validation blocks the claim.
    ''' </summary>
    Private Function PrepareNewClaim(ByRef lWasNewPatient As Boolean) As Boolean
        ' The demo cap allows up to 19 claim rows: with 19 a new claim may be added, with 20 it is
        ' refused.
        If IsDemoMode AndAlso Main.DM.Claims.GetRowsCount > 19 Then
            MsgBox("You cannot add more claims using this demo data. Please switch to your data or call us to get your software unlocked.")
            Return False
        End If

        If ValidateData() = False Then
            Cursor = Cursors.Default
            Return False
        End If

        ' A copied patient must be saved as a new record, so its id is dropped before the
        ' new-patient test below.
        If lCopy Then IdPatient = 0

        ' Captured before SaveTempPatient runs, so it still reflects the state on entry and can
        ' drive FinishNewClaim afterwards.
        lWasNewPatient = (IdPatient < 1)

        ' Pending insurance edits are flushed only for a patient already being edited; in new mode
        ' they are not saved here.
        If IsInsTableChanged And FormMode <> C_NEW Then
            SaveInsurance()
            IsInsTableChanged = False
        End If

        If IdPatient > 0 Then SavePatientDefaults()
        If IdPatient < 1 Then SaveTempPatient()

        Return True
    End Function

    ''' <summary>
    ''' After a claim window returns, a patient that was new on entry is marked clean and switched
    ''' to edit mode; a patient that was already saved leaves the form untouched.
    ''' </summary>
    Private Sub FinishNewClaim(ByVal lWasNewPatient As Boolean)
        If lWasNewPatient Then
            IsDataChanged = False
            lNewPan = False
            ' A genuinely new patient keeps the form open on the first tab for the next entry; a
            ' copy refreshes the patient list and closes the form.
            If FormMode = C_NEW And lCopy = False Then
                TabControl1.SelectedTab = TabPage1
                TxLastName.Focus()
            Else
                RF.RefreshData(RF.C_Patients, 1)
                Close()
            End If
            ' These still run after Close, so the form's state is consistent for any code that
            ' reads it while closing.
            FormMode = C_EDIT
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Opens a blank 1500 or UB-04 claim for the patient. With lRequireWorkersComp it first
    ''' requires an active Workers' Comp insurance row and passes its id to the claim form as lTemp.
    ''' </summary>
    Private Sub OpenNewClaim(ByVal lIsUB04 As Boolean, Optional ByVal lRequireWorkersComp As Boolean = False)
        Dim lWasNewPatient As Boolean = False
        Dim lTemp As Integer = 0
        ' PrepareNewClaim may already have saved the patient before the Workers' Comp check below
        ' can cancel.
        If Not PrepareNewClaim(lWasNewPatient) Then Return
        If lRequireWorkersComp Then
            lTemp = GetActiveWorkersCompInsurDetailsId()
            If lTemp < 1 Then
                ' Offers to add the missing coverage; the lookup is repeated only when the add
                ' succeeds, and the radio pair is resynced with the insurance table either way.
                If MsgBox("No Workers' Comp insurance. Would you like to add it now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, C_MED) = MsgBoxResult.Yes Then
                    TabControl1.SelectedTab = TabPage2
                    If AddWorkersCompInsuranceForClaim() Then lTemp = GetActiveWorkersCompInsurDetailsId()
                    RbInsuranceNo.Checked = IsInsuranceNo()
                    RbInsuranceYes.Checked = Not RbInsuranceNo.Checked
                End If
                ' Still no coverage after a declined or failed add: the claim is not opened and
                ' the copy flag is cleared.
                If lTemp < 1 Then
                    lCopy = False
                    Return
                End If
            End If
        End If
        ' The Workers' Comp case is tested first, so a call with both flags set would record the
        ' WC claim type.
        If lRequireWorkersComp Then
            SaveLastWorkspaceClaimType(WORKSPACE_CLAIMTYPE_WC)
        ElseIf lIsUB04 Then
            SaveLastWorkspaceClaimType(WORKSPACE_CLAIMTYPE_UB04)
        Else
            SaveLastWorkspaceClaimType(WORKSPACE_CLAIMTYPE_1500)
        End If
        WaitShow()
        If lIsUB04 Then
            Dim FrUB04 As New FrClaimUB04Edit(0, IdPatient, True)
            RF.Run(FrUB04)
            FrUB04 = Nothing
        Else
            ' For a plain 1500 claim lTemp stays 0; for a Workers' Comp claim it carries the
            ' insurance detail id found above.
            Dim Fr As New FrClaimEdit(0, IdPatient, True, lTemp)
            RF.Run(Fr)
            Fr = Nothing
        End If
        WaitDelete()
        FinishNewClaim(lWasNewPatient)
    End Sub

    ''' <summary>
    ''' Fixes the widths of grid columns 1, 2, 4 and 5 and gives column 3 the remaining width with a
    ''' floor of 160. Example: grid width 600 leaves 582, minus the 352 of fixed columns gives 230;
    ''' grid width 400 gives 30, so 160 is used.
    ''' </summary>
    Private Sub ApplyInsuranceGridColumnLayout()
        ' Returns quietly until a table style with at least six columns exists, since columns up
        ' to index 5 are addressed below.
        If GrInsurance.TableStyles.Count = 0 Then Return
        If GrInsurance.TableStyles(0).GridColumnStyles.Count < 6 Then Return
        Dim totalWidth As Integer = GrInsurance.Width - 18
        GrInsurance.TableStyles(0).GridColumnStyles(1).Width = 74
        GrInsurance.TableStyles(0).GridColumnStyles(2).Width = 128
        GrInsurance.TableStyles(0).GridColumnStyles(4).Width = 82
        GrInsurance.TableStyles(0).GridColumnStyles(5).Width = 68
        GrInsurance.TableStyles(0).GridColumnStyles(3).Width = Math.Max(160, totalWidth - 74 - 128 - 82 - 68)
    End Sub

    ''' <summary>
    ''' Returns the insurance detail id of the patient's first active Workers' Comp coverage, taking
    ''' the lowest id when several match; callers treat a value below 1 as none found.
    ''' </summary>
    Private Function GetActiveWorkersCompInsurDetailsId() As Integer
        Dim lSql As String
        lSql = "SELECT IDET.ID FROM INSURDETAILS IDET INNER JOIN INSUR I ON I.ID = IDET.IDINSUR WHERE IDET.IDPATIENT = " _
            & IdPatient.ToString _
            & " AND IDET.ISACTIVE " _
            & " AND IFNULL(I.IDINSTYPE,0) = " & DM.InsTypePB33.IdWorkersComp.ToString
        lSql = lSql & " ORDER BY IDET.ID LIMIT 1"
        Return DM.GetDataFieldInt(lSql)
    End Function

    Private Sub ConfigureToolbarButtons()
        ToolTip.SetToolTip(BtAddClaim, WORKSPACE_CLAIMTYPE_1500)
        ToolTip.SetToolTip(BtClaims, "Claims")
        ToolTip.SetToolTip(BtUB04Claim, "UB-04")
        ToolTip.SetToolTip(BtWCClaim, "W. Comp")
        ToolTip.SetToolTip(BtTransactions, "Trans")
        ToolTip.SetToolTip(BtPaynAdj, "Pay & Adj")
        ToolTip.SetToolTip(BtCoPay, "Credit")
        ToolTip.SetToolTip(BtRefresh, "Refresh")
        BtAddClaim.Cursor = Cursors.Hand
        BtClaims.Cursor = Cursors.Hand
        BtUB04Claim.Cursor = Cursors.Hand
        BtWCClaim.Cursor = Cursors.Hand
        BtTransactions.Cursor = Cursors.Hand
        BtPaynAdj.Cursor = Cursors.Hand
        BtCoPay.Cursor = Cursors.Hand
    End Sub

    'Toolbar
    Private Sub BtPaynAdj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPaynAdj.Click

        ' Payments need a saved patient; unsaved forms ignore the click.
        If IdPatient < 1 Then Exit Sub

        WaitShow()

        Dim FrPatPayn As New FrPatPaynAdj(IdPatient)
        RF.Run(FrPatPayn)
        FrPatPayn = Nothing
    End Sub

    Private Sub BtClaims_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClaims.Click
        If IdPatient < 1 Then Exit Sub
        WaitShow()
        ' Patient defaults are saved before the claims list opens, so that window reads current
        ' values.
        SavePatientDefaults()

        Dim FrClaims As New FrClaims(IdPatient, DM.Patient.GetFullName(rwPatient1), False)
        RF.Run(FrClaims)
        FrClaims = Nothing
    End Sub

    Private Sub BtUB04Claim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUB04Claim.Click
        OpenNewClaim(lIsUB04:=True)
    End Sub

    Private Sub BtWCClaim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtWCClaim.Click
        OpenNewClaim(lIsUB04:=False, lRequireWorkersComp:=True)
    End Sub

    Private Sub BtTransactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtTransactions.Click

        If IdPatient < 1 Then Exit Sub
        WaitShow()

        Dim FrTransactionsClaims As New FrTransactionsClaims(IdPatient, rwPatient1)
        RF.Run(FrTransactionsClaims)
    End Sub

    'BOTTOM PAGE: Closed Claims
    Private Sub BtEditClaims_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEditClaims.Click

        EditClosedClaim()
    End Sub

    Private Sub GrClosedClaims_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        EditClosedClaim()
    End Sub

    Private Sub GrClosedClaims_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = CChar(vbCr) Then
            EditClosedClaim()
        End If
    End Sub

    'BOTTOM PAGE: Transportation Addresses
    Private Sub BtDataInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDataInUse.Click

        ' The data-in-use report works on the single selected transportation address, looked up by
        ' its id in the AMBTRANSADDR table.
        If Not GridTransportation.IsSomeSelected Then
            MsgBox("Please select an item")
            Exit Sub
        End If

        Const lTable As String = "AMBTRANSADDR"
        Dim iWhereId As Integer
        Dim lWhereField As String = ""
        iWhereId = GridTransportation.GetSelectedId

        If iWhereId <= 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        DM.ShowDataInUse(lTable, iWhereId, lWhereField)
        Cursor = Cursors.Default
    End Sub
    'BOTTOM PAGE: Insurances
    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        ' After editing or deleting insurance, the Yes/No radio pair is recomputed from the stored
        ' rows instead of being left as the user set it.
        EditInsurance()
        RbInsuranceNo.Checked = IsInsuranceNo()
        RbInsuranceYes.Checked = Not RbInsuranceNo.Checked
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        DeleteInsurance()
        RbInsuranceNo.Checked = IsInsuranceNo()
        RbInsuranceYes.Checked = Not RbInsuranceNo.Checked
    End Sub

    Private Sub BtCoPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCoPay.Click
        ' Passes the account number, full name and date of birth from the loaded patient rows
        ' together with the selected provider.
        Dim Fr As New FrCoPay(IdPatient, CStr(rwPatient1.Item("PAN")), DM.Patient.GetFullName(rwPatient1), CDate(rwPatient2.Item("DOB")), CmProvider.Value)
        RF.Run(Fr)
        Fr = Nothing
    End Sub

    Private Sub BtProviderEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtProviderEdit.Click

        ' A provider or referring value of 0 or below means nothing is selected, so no edit window
        ' opens.
        If CmProvider.Value <= 0 Then Exit Sub
        Dim iWhereId As Integer = CmProvider.Value

        Dim Fr As New FrProviderEdit(iWhereId)
        RF.Run(Fr)
    End Sub

    Private Sub BtReferringEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtReferringEdit.Click
        If CmProvRef.Value <= 0 Then Exit Sub
        Dim iWhereId As Integer = CmProvRef.Value

        Dim Fr As New FrPhysRefEdit(iWhereId)
        RF.Run(Fr)
    End Sub

    Private Sub GrInsurance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrInsurance.DoubleClick
        EditInsurance()
    End Sub

    Private Sub GrDocs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrDocs.DoubleClick
        EditDoc()
    End Sub

    Private Sub RbInsurance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbInsuranceYes.CheckedChanged, RbInsuranceNo.CheckedChanged
        ' Guarded by IsLoaded so that setting the radios while the form loads does not trigger
        ' SetControls early.
        If IsLoaded Then SetControls()
    End Sub

    Private Sub RdGrNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbGrNo.CheckedChanged, RbGrYes.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' A value picked in the zip lookup is resolved by id and autofills the address; leaving the
    ''' field resolves the typed text instead, so typed and picked codes both fill the address.
    ''' </summary>
    Private Sub TxZipCode_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZipCode.ValueChanged
        Dim rwNewZipCode As DataRow
        rwNewZipCode = DM.ZipCodes.GetRowById2(data.Value)
        ApplyZipAutoFill(rwNewZipCode)
        TxZipCode.RefreshBackColor()
    End Sub

    Private Sub TxZipCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxZipCode.Leave
        ApplyZipAutoFill(GetZipCodeRowByText())
    End Sub

    Private Sub TxGrZipCode_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxGrZipCode.ValueChanged
        Dim rwNewZipCode As DataRow
        rwNewZipCode = DM.ZipCodes.GetRowById2(data.Value)

        ' An unknown zip leaves the guarantor's city and state as they were.
        If rwNewZipCode Is Nothing Then Exit Sub
        TxGrCity.Text = CStr(rwNewZipCode.Item("CITY")).Trim
        CmbGrState.Text = CStr(rwNewZipCode.Item("STATE")).Trim
    End Sub

    ''' <summary>
    ''' An Alt key whose letter is a tab caption's mnemonic selects that tab and consumes the key;
    ''' otherwise the base handling runs.
    ''' </summary>
    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        Dim TbPage As TabPage
        For Each TbPage In TabControl1.TabPages
            If Control.IsMnemonic(charCode, TbPage.Text) Then
                TabControl1.SelectedTab = TbPage
                Return True
            End If
        Next
        Return MyBase.ProcessMnemonic(charCode)
    End Function

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' In new mode Enter is swallowed so no control acts on it, and jumps straight to adding an
        ' insurance.
        If e.KeyCode = Keys.Enter AndAlso FormMode = C_NEW Then
            e.SuppressKeyPress = True
            e.Handled = True
            TabControl1.SelectedTab = TabPage2
            btAddIns_Click(btAddIns, EventArgs.Empty)
            Exit Sub
        End If
        If e.Alt And e.KeyCode = Keys.D Then
            TabControl1.SelectedTab = TabControl1.TabPages(0)
            e.Handled = True
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The chosen tab index is kept in LsPatientTabPage; closed claims are reloaded every time
        ' their tab is opened, and the first row is selected when there is one.
        LsPatientTabPage = TabControl1.SelectedIndex
        Select Case TabControl1.SelectedIndex
            Case 0 'Main Info
                If FormMode = C_NEW Then
                    TxLastName.Focus()
                Else
                    TxAddress1.Focus()
                End If
            Case 1 'Insurances
                TxSSN.Focus()
            Case 2 'Notes
                TxNote.Focus()
            Case 3 'Closed Claims
                LoadClosedClaims()
                GridClosedClaims.Focus()
                If GridClosedClaims.RowCount > 0 Then GridClosedClaims.Rows(0).Selected = True
            Case 4 ' Claim Info
                CmCondition.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' When IsPatSave is set, cancelling deletes the patient and its insurance detail rows instead
    ''' of discarding edits. A patient referenced by claims or prior authorizations is kept and the
    ''' form stays open; answering No releases the lock and keeps the form open.
    ''' </summary>
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Dim sPatInfo As String
        If IsPatSave Then
            sPatInfo = ItemsToOneString(TxPan.Text, TxFirstName.Text, TxLastName.Text)
            If DM.IsIdInUse(IdPatient, "CLAIMS", "IDPATIENT") Or DM.IsIdInUse(IdPatient, "PRIORAUT", "IDPATIENT") Then
                MsgBox("Cancel now means deleted and " & "Cannot delete " & sPatInfo & " , data in use.", CStl(MsgBoxStyle.Exclamation), "Delete Patient")
                Return
            End If
            ' If the record lock cannot be taken, nothing is deleted, and the flag is cleared and
            ' the form closes.
            If DM.RecordLock(IdPatient, 1) Then
                If MsgBox("That means Delete Patient " & sPatInfo & " ?", CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2), "Delete Patient") = C_MB_YES Then
                    WaitShow()
                    DM.Patient.DeleteRowById(IdPatient)
                    DM.Execute("DELETE FROM INSURDETAILS WHERE IDPATIENT=" & IdPatient.ToString)

                    RF.RefreshData(RF.C_Patients, -1)
                    WaitDelete()
                Else
                    DM.RecordUnLock(IdPatient, 1)
                    Return
                End If
            End If
            IsPatSave = False
        End If
        Close()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape closes the form and is still passed to the base handler.
        If keyData = Keys.Escape Then
            Close()
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub BtEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEmail.Click
        ' The outbound guard may block the action; a blank contact field also does nothing,
        ' otherwise a mailto link is opened for that address.
        If Not SamplePracticeGuard.AssertOutboundAllowed("Patient email") Then Exit Sub
        Dim lWork As String = TxContact.Text.Trim
        If lWork.Length = 0 Then Exit Sub
        Process.Start("IExplore.exe", "mailto:" & lWork)
    End Sub

    Private Sub TxFirstName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxFirstName.LostFocus
        ' A new account number is generated only when that option is on, the form is in new mode
        ' and the number field is still empty.
        If Not SI.IsPAN2 Then Return
        If FormMode <> C_NEW Then Return
        If TxPan.Text = "" Then CalcNewPAN()
    End Sub

    Private Sub CmProvider_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmProvider.SelectedIndexChanged
        RefreshWorkspaceShell()
    End Sub

    Private Sub TxPan_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxPan.DoubleClick
        ' Double-click toggles the account number lock; unlocking asks for confirmation with No as
        ' the default, relocking does not ask.
        If TxPan.ReadOnly Then
            Dim Result = MsgBox("Are you sure you want to edit Patient Account # ?", CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2), C_MED)
            If Result = MsgBoxResult.Yes Then
                TxPan.ReadOnly = False
            End If
        Else
            TxPan.ReadOnly = True
        End If
    End Sub

    'Doc
    Private Sub BtOpenDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOpenDoc.Click

        EditDoc()
    End Sub

    ''' <summary>
    ''' Asks for a printer first, then prints each checked document with the chosen printer and copy
    ''' count. After a Cancel nothing is printed, but missing files are still reported.
    ''' </summary>
    Private Sub BtPrintDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrintDoc.Click
        Dim lPath As String
        Dim I As Integer
        Dim PrintDialog1 As PrintDialog = New PrintDialog()
        Dim PrinterName As String = ""
        Dim Copies As Integer = 1
        Dim printed As Boolean = False
        PrintDialog1.UseEXDialog = True
        Dim result As DialogResult = PrintDialog1.ShowDialog()
        If result <> Windows.Forms.DialogResult.Cancel Then
            PrinterName = PrintDialog1.PrinterSettings.PrinterName
            Copies = PrintDialog1.PrinterSettings.Copies
            printed = True
        Else
            printed = False
        End If
        If DM.IsSomeSelected(dvDocs) Then
            For I = 0 To dvDocs.Count - 1
                If CBool(dvDocs(I).Item("_SELECT")) Then
                    lPath = CStr(GrDocs.Item(I, 4)).Trim
                    If FileExist(lPath) = False Then
                        MsgBox("File not found: " & lPath, MsgBoxStyle.Exclamation, "Print document")

                    ElseIf result <> Windows.Forms.DialogResult.Cancel Then
                        If printed Then
                            WM.PrintDoc(lPath, PrinterName, Copies)
                        Else
                            WM.PrintDoc(lPath)
                        End If
                    End If
                End If
            Next
        Else
            MsgBox("Please select a document", MsgBoxStyle.Exclamation, "Print document")
            Exit Sub
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the patient as the claim path does (a copy becomes a new record) so the document can
    ''' be linked to a real id, then lets the user pick a file and a type.
    ''' </summary>
    Private Sub BtDocAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDocAdd.Click
        Dim Fr As FrGetDocFile
        Dim Result As DialogResult

        If ValidateData() = False Then
            Cursor = Cursors.Default
            Return
        End If

        If lCopy Then IdPatient = 0

        If IsInsTableChanged And FormMode <> C_NEW Then
            SaveInsurance()
            IsInsTableChanged = False
        End If

        If IdPatient = 0 Then
            SaveTempPatient()
            ' Once the copy has been saved as its own record, the copy flag is cleared so later
            ' saves do not create another one.
            lCopy = False
        End If

        Dim lWork As String
        Dim lDef As String

        lDef = US.LsPathFileWordDocs & US.LsSavedFileWordDoc
        lWork = US.LsSavedWordTypeName
        Fr = New FrGetDocFile("Add document", lDef, lWork)
        Result = Fr.ShowDialog()


        If Result = DialogResult.OK Then
            WaitShow()
            ' The folder, with a trailing backslash, and the file name are remembered in user
            ' settings as the default for the next add.
            US.LsPathFileWordDocs = Path.GetDirectoryName(Fr.TxFile.Text.Trim) & "\"
            US.LsSavedFileWordDoc = Path.GetFileName(Fr.TxFile.Text.Trim)
            US.SaveSettings()

            Dim iNewId As Integer = PK.GetNewId
            DM.PatDocs.Insert(iNewId, IdPatient, 0, 0, Fr.TxType.Text.Trim, Fr.TxFile.Text.Trim)
            ReLoadDocs()
        End If

        Fr.Dispose()
        Fr = Nothing
        ' The form leaves new mode even when the dialog is cancelled, since the patient has
        ' already been saved above.
        IsDataChanged = False
        lNewPan = False
        FormMode = C_EDIT

        Cursor = Cursors.Default
        WaitDelete()
    End Sub

    ''' <summary>
    ''' Deletes every checked document after a per-row confirmation. Column 3 supplies the name
    ''' shown in the prompt and column 1 the document id; rows with an id of 0 or less are skipped.
    ''' </summary>
    Private Sub BtDocDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDocDelete.Click
        Dim iIdPaynAdj As Integer
        Dim I As Integer
        Dim lKey As String
        Dim lPath As String

        If DM.IsSomeSelected(dvDocs) Then
            For I = 0 To dvDocs.Count - 1
                If CBool(dvDocs(I).Item("_SELECT")) Then
                    lKey = CStr(GrDocs.Item(I, 3)).Trim
                    lPath = CStr(GrDocs.Item(I, 4)).Trim
                    iIdPaynAdj = CInt(GrDocs.Item(I, 1))

                    If iIdPaynAdj > 0 Then
                        If MsgBox("Delete document " & lKey & " ?", CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2), "Delete document") = C_MB_YES Then
                            WaitShow()
                            ' Payment and adjustment rows of the document type that point to this
                            ' document through IDPAYTYPE are removed before the document row
                            ' itself.
                            DM.Execute("delete from PAYNADJ where PNBTYPE=" & CN_DOCUMENT_7.ToString & " and IDPATIENT=" & IdPatient.ToString & " and IDPAYTYPE=" & iIdPaynAdj.ToString)
                            DM.PatDocs.DeleteRowById(iIdPaynAdj)
                            WaitDelete()
                        End If
                    End If
                End If
            Next
            ' The list is reloaded once after the loop, so row indexes stay valid while it runs.
            ReLoadDocs()
        Else
            MsgBox("Please select a ducument", MsgBoxStyle.Exclamation, "Delete document")
        End If
    End Sub
    'NOTES

    Private Sub BtNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IdPatient < 1 Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' With the partner option on, notes are saved and the partner application is opened
        ' instead of the notes window.
        If SI.IsPart Then
            Dim Notes As New PartNotes(IdPatient)
            If Notes.Save Then
                Notes.RunPartnerApp()
            End If
            Notes = Nothing
        Else
            WaitShow()
            Dim Fr As New FrNotes(IdPatient, DM.Patient.GetFullName(rwPatient1))
            RF.Run(Fr)
            Fr = Nothing
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub RbInsuranceNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbInsuranceNo.Click
        If Not IsLoaded Then Exit Sub

        ' Makes the pair act as a toggle: a click on the checked button moves the check to the
        ' other one. The add, edit and delete insurance buttons are enabled only while Yes is
        ' checked.
        If RbInsuranceNo.Checked Then
            RbInsuranceNo.Checked = False
            RbInsuranceYes.Checked = True
            btAddIns.Enabled = True
            BtEdit.Enabled = True
            BtDelete.Enabled = True
        Else
            RbInsuranceNo.Checked = True
            RbInsuranceYes.Checked = False
            btAddIns.Enabled = False
            BtEdit.Enabled = False
            BtDelete.Enabled = False
        End If
    End Sub

    Private Sub RbInsuranceYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbInsuranceYes.Click
        If Not IsLoaded Then Exit Sub

        If RbInsuranceYes.Checked Then
            RbInsuranceYes.Checked = False
            RbInsuranceNo.Checked = True
            btAddIns.Enabled = False
            BtEdit.Enabled = False
            BtDelete.Enabled = False
        Else
            RbInsuranceYes.Checked = True
            RbInsuranceNo.Checked = False
            btAddIns.Enabled = True
            BtEdit.Enabled = True
            BtDelete.Enabled = True
        End If
    End Sub

    Private Sub RbGrYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbGrYes.Click
        If Not IsLoaded Then Exit Sub
        ' The same toggle for the guarantor pair, without any buttons to enable.
        If RbGrYes.Checked Then
            RbGrYes.Checked = False
            RbGrNo.Checked = True
        Else
            RbGrYes.Checked = True
            RbGrNo.Checked = False
        End If
    End Sub

    Private Sub RbGrno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbGrNo.Click
        If Not IsLoaded Then Exit Sub
        If RbGrNo.Checked Then
            RbGrNo.Checked = False
            RbGrYes.Checked = True
        Else
            RbGrNo.Checked = True
            RbGrYes.Checked = False
        End If
    End Sub

    Private Sub btAddIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddIns.Click
        AddInsurance(False, Nothing, False)
        ' Adding an insurance can change whether the patient has any, so the radio pair is
        ' recomputed afterwards.
        RbInsuranceNo.Checked = IsInsuranceNo()
        RbInsuranceYes.Checked = Not RbInsuranceNo.Checked
    End Sub


    '_______________________________
    Private Sub TxRecall_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxRecall.Validated

        ' 12/30/1899 stands for an empty date, and so does the patient defaults' 1/1/1900. A rejected
        ' value is kept in RecallDate while the field is cleared. Today is rejected; only a later
        ' date passes.
        RecallDate = #12/30/1899#

        ' A recall date equal to today or earlier is refused: today is rejected and tomorrow
        ' passes. An empty date skips the check.
        If TxRecall.Value <= Date.Today And DateToEmptyString(TxRecall.Value) <> "" Then

            ToolTip.Show(Space(29) & "Warning!! " & vbCrLf & vbCrLf & "Recall date must be greater than today's date. " & vbCrLf & vbCrLf & Space(24) & "Please try again", Me, 220, 400, 5000)
            ToolTip.BackColor = Color.Yellow
            RecallDate = TxRecall.Value
            TxRecall.Value = #12/30/1899#
            TxRecall.Focus()
        End If
    End Sub

    Private Sub TxLocDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxLocDate.Validated

        ' Each date check first resets its field to the empty sentinel, so after the latest
        ' validation it holds a value only if that value was rejected.
        LocDate = #12/30/1899#

        ' Only a future date is refused; today is accepted, and the empty sentinel always passes.
        If TxLocDate.Value > Date.Today Then

            ToolTip.Show(Space(28) & "Warning!! " & vbCrLf & vbCrLf & "Date selected must be less than today's date. " & vbCrLf & vbCrLf & Space(23) & "Please try again", Me, 220, 350, 5000)
            ToolTip.BackColor = Color.Yellow
            LocDate = TxLocDate.Value
            TxLocDate.Value = #12/30/1899#
            TxLocDate.Focus()
        End If
    End Sub
    Private Sub TxCurIllness_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxCurIllness.Validated

        CurIllness = #12/30/1899#

        If TxCurIllness.Value > Date.Today Then

            ToolTip.Show(Space(28) & "Warning!! " & vbCrLf & vbCrLf & "Current illness must be less than today's date. " & vbCrLf & vbCrLf & Space(23) & "Please try again", Me, 300, 380, 5000)
            ToolTip.BackColor = Color.Yellow
            CurIllness = TxCurIllness.Value
            TxCurIllness.Value = #12/30/1899#
            TxCurIllness.Focus()
        End If

    End Sub
    Private Sub TxLastseen_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxLastseen.Validated

        LastSeen = #12/30/1899#

        If TxLastseen.Value > Date.Today Then

            ToolTip.Show(Space(24) & "Warning!! " & vbCrLf & vbCrLf & "Last seen must be less than today's date. " & vbCrLf & vbCrLf & Space(19) & "Please try again", Me, 70, 380, 5000)
            ToolTip.BackColor = Color.Yellow
            LastSeen = TxLastseen.Value
            TxLastseen.Value = #12/30/1899#
            TxLastseen.Focus()
        End If

    End Sub

    Private Sub GrDocs_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrDocs.MouseMove

        ' On every mouse move over the grid the current cell is moved to column 1 of the current
        ' row.
        If GrDocs.CurrentRowIndex >= 0 Then GrDocs.CurrentCell = New DataGridCell(GrDocs.CurrentRowIndex, 1)
    End Sub

    Private Sub TxNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxNote.TextChanged
        ' A note of spaces alone still enables printing; the report receives the trimmed text.
        If TxNote.Text.Length = 0 Then
            BtPrintNote.Enabled = False
        Else
            BtPrintNote.Enabled = True
        End If
    End Sub

    Private Sub BtPrintNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrintNote.Click
        Dim nt As String = TxNote.Text.Trim

        ' The name is formatted as "Last, First Middle", and the report opens as a non-modal child
        ' of the main window.
        Dim Rp As New RptPatientNotes(nt, TxPan.Text.Trim, TxLastName.Text.Trim + ", " + TxFirstName.Text.Trim + " " + TxMiddleName.Text.Trim, TxDOB.Value)
        Dim rptForm As New FrReportsViewer(Rp)
        rptForm.MdiParent = oFrMain
        rptForm.Show()
    End Sub

    Private Sub BtPatScheduleSearch_Click(sender As Object, e As EventArgs) Handles BtPatScheduleSearch.Click
        'schedule tab
        Dim lWhere As String = String.Format(" AND (date BETWEEN {0} AND {1}) ", Main.DtoC(TxScheduleFrom.Value), Main.DtoC(TxScheduleTo.Value))
        ' If either end is the empty date, the range filter is dropped and all of the patient's
        ' appointments are listed.
        If TxScheduleFrom.Value = #12/30/1899# Or TxScheduleTo.Value = #12/30/1899# Then
            lWhere = String.Empty
        End If

        ' S.ID is aliased _SELECT for the grid's selection column, and IS_CANCELLED is 1 for past
        ' appointments never marked visited.
        dvPatSchedule = Main.DM.GetData("SELECT S.ID _SELECT, DATE, SCHEDFR, SCHEDTO, VISITED, IDPAT, P.ID PROVIDER_ID, P.FIRSTNAME PROV_FIRSTNAME, P.LASTNAME PROV_LASTNAME, P.CODE, S.NOTES, case when date < curdate() and VISITED = 0 then 1 else 0 end as IS_CANCELLED, PAT.FIRSTNAME FROM schedpat S INNER JOIN phys P ON S.IDPROV = P.ID INNER JOIN PATIENT1 PAT ON PAT.ID = S.IDPAT WHERE IDPAT = " & IdPatient & lWhere)

        If dvPatSchedule Is Nothing Then Return
        dvPatSchedule.Table.TableName = "schedpat"
        Me.GridPatSchedules.DataSource = dvPatSchedule
        Me.GridPatSchedules.ResizeColumns()
        Me.GridPatSchedules.SelectRow(0)
        UpdatePatScheduleData()

    End Sub

    Private Sub BtAddTransportation_Click(sender As Object, e As EventArgs) Handles BtAddTransportation.Click

        AddItem_Transportation()
    End Sub

    Private Sub BtEditTransportation_Click(sender As Object, e As EventArgs) Handles BtEditTransportation.Click
        ' Editing runs only when a row with a positive id is selected.
        If GridTransportation.GetSelectedId > 0 Then
            EditItem_Transportation()
        End If
    End Sub

    Private Sub BtDeleteTransportation_Click(sender As Object, e As EventArgs) Handles BtDeleteTransportation.Click
        DeleteItem_Transportation()
    End Sub

    Private Sub GridClosedClaims_DoubleClick(sender As Object, e As EventArgs) Handles GridClosedClaims.DoubleClick

        EditClosedClaim()
    End Sub

    ''' <summary>
    ''' Shared by the name and birth date fields: the control's Tag gives the field name in the
    ''' prompt, and only Yes unlocks the field; nothing here locks it again.
    ''' </summary>
    Private Sub TxLastName_DoubleClick(sender As Object, e As EventArgs) _
        Handles TxDOB.DoubleClick, TxFirstName.DoubleClick, TxMiddleName.DoubleClick, TxLastName.DoubleClick
        Dim Result = MsgBox("Are you sure you want to edit " + CType(sender, TextBox).Tag.ToString + " field?", MsgBoxStyle.YesNo)
        If Result = MsgBoxResult.Yes Then
            CType(sender, TextBox).ReadOnly = False
        End If
    End Sub

    Private Sub BtHL7_Click(sender As Object, e As EventArgs) Handles BtHL7.Click
        ' Builds an HL7 ADT message for the patient, shows the result together with the outgoing
        ' folder, and opens that folder if it is set and exists.
        If Not SamplePracticeGuard.AssertOutboundAllowed("HL7 message generation") Then Exit Sub
        Dim lRet As String = CStr(GenerateADT(IdPatient))
        MsgBox(lRet + " @ " + SI.HL7_OUTGOING)
        If SI.HL7_OUTGOING.Trim.Length > 0 AndAlso Directory.Exists(SI.HL7_OUTGOING) Then
            Process.Start("explorer.exe", SI.HL7_OUTGOING)
        End If
    End Sub

    Private Sub BtMDToolBox_Click(sender As Object, e As EventArgs) Handles BtMDToolBox.Click
        ' The toolbox needs a saved patient id; if either practice setting is blank, a web page
        ' opens instead of the toolbox.
        If IdPatient = 0 Then
            MsgBox("Please save patient first")
            Return
        End If
        If SI.MDTB_PracticeId.Trim.Length = 0 Or SI.MDTB_PracticeName.Trim.Length = 0 Then
            Process.Start("IExplore.exe", "https://www.practice-software.example/")
        Else
            Main.RunMDToolbox(IdPatient)
        End If

    End Sub
End Class
