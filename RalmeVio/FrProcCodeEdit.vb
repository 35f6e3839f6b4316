' Edits one procedure-code DataRow in a dialog. The constructor sets the mode and id, then FormNew
' either reuses a passed row or fetches one through DM.ProcCode.GetRowAddById, fills the controls
' with null-safe readers, and runs SetControls to apply the enable rules. The checkbox handlers
' reset dependent values and call SetControls again. On Save, ValidateData and SaveData run in
' turn; SaveData writes every control back into the same row, saves it through
' DM.ProcCode.SaveRowById and returns OK. Helper functions copy fee rows into detached tables, and
' a nested combo rejects ID types already used in another grid row.
Imports System.Data.SqlClient
Imports RalmeVio.RalmeVioDAO
Imports RalmeVio.bsMask
Imports RalmeVio.clsUtil
Imports System.Text.RegularExpressions
Public Class FrProcCodeEdit
    Inherits bsFormEdit
    ''' <summary>
    ''' FormNew reads from and SaveData writes to this same row; when it is Nothing, FormNew leaves
    ''' the controls at their designer defaults.
    ''' </summary>
    Public rwProcCode As DataRow
    ''' <summary>
    ''' Only the copy constructor sets this row; FormNew then edits and saves that same row object
    ''' instead of fetching one by id.
    ''' </summary>
    Dim rwCopyData As DataRow
    ''' <summary>
    ''' Zero means a new code in the one-argument constructor; after SaveData it holds the ID read
    ''' back from the saved row.
    ''' </summary>
    Public IdProcCode As Integer
    Dim CmInsurType As MyCmbInsurIDType 'Control Phisician ID Data
    Dim IsGridFilled As Boolean
    Dim dvInsurIDs As DataView
    Dim dvPatGroupIDs As DataView
    Dim dvPhysIDs As DataView
    Dim CmMyInsurModif1 As spCmbModifier 'Insurance mdifier1 
    Dim CmMyInsurModif2 As spCmbModifier 'Insurance mdifier2 
    Dim CmMyPatPayModif1 As spCmbModifier 'Patient pay-list modifier 1
    Dim CmMyPatPayModif2 As spCmbModifier 
    Dim CmMyPhysModif1 As spCmbModifier 'Physician default modifier1 
    Dim CmMyPhysModif2 As spCmbModifier
    ''' <summary>
    ''' Set by the constructors before FormNew runs; the parameterless constructor leaves it at the
    ''' Integer default of 0.
    ''' </summary>
    Dim Mode As Integer

    ''' <summary>
    ''' Only SaveData sets this to True, so a caller can tell after the dialog closes that a save
    ''' happened.
    ''' </summary>
    Public IsDataChanged2 As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(ByVal lcCurId As Integer)
        MyBase.New()
        IdProcCode = lcCurId
        ' An id of 0 selects new mode, and any other id selects edit mode.
        If lcCurId = 0 Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(ByVal lcCurId As Integer, ByRef rw As DataRow)
        MyBase.New()
        IdProcCode = lcCurId
        ' Copy mode is chosen whatever the id is, and rwCopyData must be set before FormNew, which
        ' reads it.
        Mode = C_NEWCOPY
        rwCopyData = rw
        InitializeComponent()
        ' In all three constructors FormNew runs after InitializeComponent, because it fills
        ' controls the designer creates.
        FormNew()
    End Sub

    Private Sub FormNew()
        ' The modifier combos are reloaded first, before their Value is set from the row further
        ' down.
        CmModif1.ReloadData()
        CmModif2.ReloadData()
        ' The empty entry comes first, so a row with no NDC measure can show blank.
        CmNDCMeasurements.Items.AddRange(New Object() {"", "F2", "GR", "ML", "UN", "MG", "ME"})
        Select Case Mode
            Case C_NEW
                Text = "Edit New Procedure Code"

            Case C_NEWCOPY
                Text = "Edit New Procedure Code"
            Case Else
                Text = "Edit Procedure Code"
        End Select

        ' Copy mode reuses the caller's row; every other mode loads or adds a row by IdProcCode.
        If Mode = C_NEWCOPY Then
            rwProcCode = rwCopyData
        Else
            rwProcCode = DM.ProcCode.GetRowAddById(IdProcCode)
        End If

        ' With no row, no values are loaded and SetControls is not run from here.
        If Not rwProcCode Is Nothing Then
            FillTxText(TxCode, ProcCodeString("CODE"))
            FillTxText(TxSCut, ProcCodeString("SCUT"))
            ' This rebuilds the description by joining NAME and NAME2 directly and trimming the
            ' result.
            FillTxText(TxName, (ProcCodeString("NAME") + ProcCodeString("NAME2")).Trim)
            FillTxText(TxType, ProcCodeString("TYPE"))
            FillTxText(TxSummary, ProcCodeString("SUMMARY"))
            LbInformal1.Visible = False
            LbInformal2.Visible = False
            FillDecimalValue(TxUnit, ProcCodeDecimal("UNIT"))
            FillDecimalValue(TxDollars, ProcCodeDecimal("DOLLARS"))
            FillDecimalValue(TxActCost, ProcCodeDecimal("ACTCOST"))
            ' With ISDOLLARS off, both amounts show as 0 and are disabled, the same as
            ' ChDollars_CheckedChanged does, so a stored amount with the flag off is also saved as
            ' 0.
            If ProcCodeBool("ISDOLLARS") Then
                ChDollars.Checked = True
                TxDollars.Enabled = True
                TxActCost.Enabled = True
            Else
                ChDollars.Checked = False
                TxDollars.Value = 0
                TxDollars.Enabled = False
                TxActCost.Value = 0
                TxActCost.Enabled = False
            End If
            ChIsNotBill.Checked = ProcCodeBool("ISNOTBILL")
            ' Assigning Checked can fire the handlers wired by InitializeComponent. For a row with
            ' ISCANCELVS true, ChIsCancelVs_CheckedChanged sets unit to 1, zeroes the amounts and
            ' unchecks ChDollars, ChIsTax and ChIsNotBill, so the ISNOTBILL just loaded is
            ' cleared. ISTAX and TAX are then reloaded by the next lines.
            ChIsCancelVs.Checked = ProcCodeBool("ISCANCELVS")
            ChIsPrn1500.Checked = ProcCodeBool("ISPRN1500")
            ChIsTax.Checked = ProcCodeBool("ISTAX")
            FillDecimalValue(TxTax, ProcCodeDecimal("TAX"))

            CmModif1.Value = ProcCodeInt("IDMODIF")
            CmModif2.Value = ProcCodeInt("IDMODIF2")
            ' 500 characters fits the split in SaveData: NAME takes the first 250 and NAME2 the
            ' rest.
            TxName.MaxLength = 500
            ' New codes default to one unit, while copies keep the unit of the row they came from.
            If Mode = C_NEW Then
                TxUnit.Value = 1
            End If
            ChNDC.Checked = ProcCodeBool("ISUSENDC")
            CmNDCMeasurements.Text = ProcCodeString("NDCMEASURE").Trim
            FillTxText(TxNDCNo, ProcCodeString("NDCNO"))
            FillTxText(TxNDCUnits, ProcCodeString("NDCUNITS"))
            ChInactive.Checked = ProcCodeBool("INACTIVE")
            ChIsAnesthesia.Checked = ProcCodeBool("ISANESTHESIA")
            ' LoadData only marks the form loaded; SetControls then applies the enable rules once
            ' all values are in place.
            LoadData()
            SetControls()
        End If
    End Sub

    ' value of given data field of the procedure code row if it is present or empty string if it is absent 
    Private Function ProcCodeString(ByVal fieldName As String) As String
        ' OrElse skips the indexer when there is no row; an unknown column name still throws from
        ' the DataRow indexer.
        If rwProcCode Is Nothing OrElse TypeOf rwProcCode(fieldName) Is DBNull Then
            Return ""
        Else
            Return CType(rwProcCode(fieldName), String)
        End If
    End Function

    ' value of given data field of the procedure code row if it is present or zero if it is absent 
    Private Function ProcCodeInt(ByVal fieldName As String) As Integer
        If rwProcCode Is Nothing OrElse TypeOf rwProcCode(fieldName) Is DBNull Then
            Return 0
        Else
            Return CType(rwProcCode(fieldName), Integer)
        End If
    End Function

    ' value of given data field of the procedure code row if it is present or zero if it is absent 
    Private Function ProcCodeDecimal(ByVal fieldName As String) As Decimal
        If rwProcCode Is Nothing OrElse TypeOf rwProcCode(fieldName) Is DBNull Then
            Return 0
        Else
            Return CType(rwProcCode(fieldName), Decimal)
        End If
    End Function

    ''' <summary>
    ''' A DBNull value or a missing row reads as False, so unset flags show unchecked.
    ''' </summary>
    Private Function ProcCodeBool(ByVal fieldName As String) As Boolean
        If rwProcCode Is Nothing OrElse TypeOf rwProcCode(fieldName) Is DBNull Then
            Return False
        Else
            Return CType(rwProcCode(fieldName), Boolean)
        End If
    End Function

    ''' <summary>
    ''' New codes put focus in the code box; edited and copied ones put it in the short-cut box.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default

        If Mode = C_NEW Then
            TxCode.Focus()
        Else
            TxSCut.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Counts PROCPUSH rows that name this code as a child. Unsaved ids (&lt;= 0) or a count of 0
    ''' give True; for example id 42 referenced twice counts 2 and gives False.
    ''' </summary>
    Private Function CheckBundledCode() As Boolean
        If Me.IdProcCode <= 0 Then Return True
        Dim Result As Integer = DM.GetDataFieldInt("SELECT COUNT(IDPROCCODECHILD) FROM PROCPUSH WHERE IDPROCCODECHILD = " & Me.IdProcCode.ToString)
        If Result > 0 Then
            Return False
        End If
        Return True
    End Function

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' AndAlso means SaveData runs only after validation passes, and the form closes only when
        ' the save returns True.
        If ValidateData AndAlso SaveData() Then
            Me.Close()
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' Only SaveData writes to rwProcCode, so cancelling leaves the row as FormNew loaded it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unchecking zeroes both amounts, so the screen agrees with SaveData, which also writes 0 when
    ''' the box is off.
    ''' </summary>
    Private Sub ChDollars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChDollars.CheckedChanged
        If ChDollars.Checked Then
            TxDollars.Enabled = True
            TxActCost.Enabled = True
        Else
            TxDollars.Value = 0
            TxDollars.Enabled = False
            TxActCost.Value = 0
            TxActCost.Enabled = False
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' Unchecking zeroes the tax field, and that 0 is what SaveData stores in TAX.
    ''' </summary>
    Private Sub ChIsTax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsTax.CheckedChanged
        If ChIsTax.Checked = False Then
            TxTax.Value = 0
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' A cancel visit forces 1 unit, zero amounts and the three billing flags off. Unchecking
    ''' ChDollars and ChIsTax fires their handlers, which also call SetControls. Unchecking this box
    ''' does not restore the earlier values.
    ''' </summary>
    Private Sub ChIsCancelVs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsCancelVs.CheckedChanged
        If ChIsCancelVs.Checked Then
            TxUnit.Value = 1
            TxDollars.Value = 0
            TxActCost.Value = 0
            TxTax.Value = 0
            ChDollars.Checked = False
            ChIsTax.Checked = False
            ChIsNotBill.Checked = False
        End If
        SetControls()
    End Sub

    Private Sub ChIsNotBill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsNotBill.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChNDC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNDC.CheckedChanged
        SetControls()
    End Sub

    Private Sub TabControlFees_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs)
        SetControls()
    End Sub

    ''' <summary>
    ''' All three Mode branches enable TxCode. The blocks run in order: billing locks first, then
    ''' the tax rule overrides TxTax, then the rights check last, so no rule above can re-enable
    ''' what it disables.
    ''' </summary>
    Private Sub SetControls()
        Select Case Mode
            Case C_NEW
                TxCode.Enabled = True
            Case C_NEWCOPY
                TxCode.Enabled = True
            Case Else
                TxCode.Enabled = True
        End Select
        TxSCut.Enabled = True
        ' Cancel-visit and anesthesia codes lock the billing flags; unchecking ChIsTax here fires
        ' its handler, which zeroes TAX.
        If ChIsCancelVs.Checked Or ChIsAnesthesia.Checked Then
            ChDollars.Enabled = False
            ChIsNotBill.Enabled = False
            ChIsTax.Enabled = False
            ChIsTax.Checked = False
            TxTax.Enabled = False
        Else
            ChDollars.Enabled = True
            ChIsNotBill.Enabled = True
            ChIsTax.Enabled = True
            TxTax.Enabled = True
        End If
        ' The tax field's enabled state finally follows ChIsTax, overriding what the block above
        ' set.
        If ChIsTax.Checked Then
            TxTax.Enabled = True
        Else
            TxTax.Enabled = False
        End If
        ' With NDC off the fields are disabled, and blank units become "1", so SaveData stores
        ' NDCUNITS as "1" rather than empty.
        If ChNDC.Checked = False Then
            TxNDCUnits.Enabled = False
            TxNDCNo.Enabled = False
            CmNDCMeasurements.Enabled = False
            If TxNDCUnits.Text.Trim = "" Then
                TxNDCUnits.Text = "1"
            End If
        Else
            TxNDCUnits.Enabled = True
            TxNDCNo.Enabled = True
            CmNDCMeasurements.Enabled = True
        End If
        ' Without ENSETUP access, the save button and the listed editors are disabled regardless
        ' of the rules above.
        If Not SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
            TxCode.Enabled = False
            TxSCut.Enabled = False
            TxName.Enabled = False
            TxType.Enabled = False
            TxUnit.Enabled = False
            TxDollars.Enabled = False
            TxActCost.Enabled = False
            ChDollars.Enabled = False
            ChIsNotBill.Enabled = False
            ChIsCancelVs.Enabled = False
            ChIsPrn1500.Enabled = False
            CmModif1.Enabled = False
            CmModif2.Enabled = False
            BtSave.Enabled = False
            ChNDC.Enabled = False
            TxName.Enabled = False
            TxNDCNo.Enabled = False
            TxNDCUnits.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Only the code is required; a blank or all-space code puts focus back in the box and blocks
    ''' the save.
    ''' </summary>
    Private Function ValidateData() As Boolean
        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Return False
        End If

        Return True
    End Function

    Private Function SaveData() As Boolean
        rwProcCode("CODE") = TxCode.Text
        rwProcCode("SCUT") = TxSCut.Text
        ' Example: a 300-character trimmed name gives NAME the first 250 and NAME2 the last 50,
        ' while 249 characters go wholly into NAME with NAME2 empty. Exactly 250 takes the Else
        ' branch, where Substring(250) yields "".
        If Trim(TxName.Text).Length < 250 Then
            rwProcCode("NAME") = Trim(TxName.Text)
            rwProcCode("NAME2") = ""
        Else
            rwProcCode("NAME") = Trim(TxName.Text).Substring(0, 250)
            rwProcCode("NAME2") = Trim(TxName.Text).Substring(250)
        End If
        If ChDollars.Checked Then
            rwProcCode("ISDOLLARS") = True
            rwProcCode("DOLLARS") = TxDollars.Value
            rwProcCode("ACTCOST") = TxActCost.Value
        Else
            rwProcCode("ISDOLLARS") = False
            rwProcCode("DOLLARS") = 0
            rwProcCode("ACTCOST") = 0
        End If
        rwProcCode("ISNOTBILL") = ChIsNotBill.Checked
        rwProcCode("ISPRN1500") = ChIsPrn1500.Checked
        rwProcCode("SUMMARY") = TxSummary.Text.Trim
        rwProcCode("TYPE") = TxType.Text.Trim
        rwProcCode("UNIT") = TxUnit.Value
        rwProcCode("ISTAX") = ChIsTax.Checked
        rwProcCode("TAX") = TxTax.Value
        rwProcCode("IDMODIF") = CmModif1.Value
        rwProcCode("IDMODIF2") = CmModif2.Value
        rwProcCode("ISCANCELVS") = ChIsCancelVs.Checked
        rwProcCode("ISUSENDC") = ChNDC.Checked
        rwProcCode("NDCNO") = TxNDCNo.Text.Trim
        rwProcCode("NDCMEASURE") = CmNDCMeasurements.Text.Trim
        rwProcCode("NDCUNITS") = TxNDCUnits.Text.Trim
        rwProcCode("INACTIVE") = ChInactive.Checked
        rwProcCode("ISANESTHESIA") = ChIsAnesthesia.Checked

        ' The row is saved under the id it was opened with; IdProcCode is then refreshed from the
        ' row's ID column.
        DM.ProcCode.SaveRowById(rwProcCode, IdProcCode)
        IdProcCode = CInt(rwProcCode("ID"))
        IsDataChanged2 = True
        ' Setting DialogResult to OK tells the caller the save happened, along with
        ' IsDataChanged2.
        DialogResult = System.Windows.Forms.DialogResult.OK

        Return True
    End Function

    ''' <summary>
    ''' Only sets IsLoaded, and always returns True.
    ''' </summary>
    Private Function LoadData() As Boolean
        
        Me.IsLoaded = True

        Return True
    End Function
#Region "       Insurance ID Grid"


    ''' <summary>
    ''' Clone copies the schema without rows, then six columns are copied from each parent row, and
    ''' other columns keep their defaults. It walks Table.Rows rather than the view, so the view's
    ''' filter and sort are ignored and every row is copied. Edits to the returned view do not touch
    ''' the parent rows.
    ''' </summary>
    Private Function LoadIds_Insur(ByRef dvParentData As DataView) As DataView
        Dim lcTable As DataTable
        Dim lcRow, rw As DataRow
        lcTable = dvParentData.Table.Clone

        For Each lcRow In (dvParentData.Table.Rows)
            rw = lcTable.NewRow
            rw("_IDPHIDTYPE") = lcRow("_IDPHIDTYPE")
            rw("FEE") = lcRow("FEE")
            rw("IDMODIF1") = lcRow("IDMODIF1")
            rw("IDMODIF2") = lcRow("IDMODIF2")
            rw("ADJUST") = lcRow("ADJUST")
            rw("ISINSUR") = lcRow("ISINSUR")
            lcTable.Rows.Add(rw)
            lcRow = Nothing
            rw = Nothing
        Next

        Return New DataView(lcTable)
    End Function
#End Region

#Region "    Group pat ids   "
    ''' <summary>
    ''' Same detached copy for patient groups: five columns keyed by _IDPATGROUP, with no ISINSUR
    ''' column.
    ''' </summary>
    Private Function LoadIds_PatGroup(ByVal dvParentData As DataView) As DataView
        Dim lcTable As DataTable
        Dim lcRow, rw As DataRow

        lcTable = dvParentData.Table.Clone
        For Each lcRow In (dvParentData.Table.Rows)
            rw = lcTable.NewRow
            rw("_IDPATGROUP") = lcRow("_IDPATGROUP")
            rw("FEE") = lcRow("FEE")
            rw("IDMODIF1") = lcRow("IDMODIF1")
            rw("IDMODIF2") = lcRow("IDMODIF2")
            rw("ADJUST") = lcRow("ADJUST")
            lcTable.Rows.Add(rw)
            lcRow = Nothing
            rw = Nothing
        Next
        Return New DataView(lcTable)
    End Function
#End Region

#Region "       Physician List"
    ''' <summary>
    ''' Same detached copy for physicians, keyed by _IDPhysIDs, which also carries ISFIXFEE.
    ''' </summary>
    Private Function LoadIds_Phys(ByVal dvParentData As DataView) As DataView
        Dim lcTable As DataTable
        Dim lcRow, rw As DataRow

        lcTable = dvParentData.Table.Clone
        For Each lcRow In (dvParentData.Table.Rows)
            rw = lcTable.NewRow
            rw("_IDPhysIDs") = lcRow("_IDPhysIDs")
            rw("FEE") = lcRow("FEE")
            rw("IDMODIF1") = lcRow("IDMODIF1")
            rw("IDMODIF2") = lcRow("IDMODIF2")
            rw("ADJUST") = lcRow("ADJUST")
            rw("ISFIXFEE") = lcRow("ISFIXFEE")
            lcTable.Rows.Add(rw)
            lcRow = Nothing
            rw = Nothing
        Next
        Return New DataView(lcTable)
    End Function
#End Region

    ''' <summary>
    ''' A physician-ID-type combo bound to one view and grid, so its checks can see every row's
    ''' current type.
    ''' </summary>
    Protected Class MyCmbInsurIDType : Inherits spCmbPhysIDType
        Public Sub New(ByRef dv As DataView, ByRef gr As bsDataGrid)
            MyBase.new()
            dvData = dv
            Grid1Loc = gr
        End Sub

        Private dvData As DataView
        Private Grid1Loc As DataGrid
        ''' <summary>
        ''' Example: rows with _IDPHIDTYPE 3 and 5 and current grid row 1. Picking 3 matches row 0,
        ''' shows the warning and returns C_ID_INVALID; picking 5 matches only the current row,
        ''' which is skipped, so 5 is returned.
        ''' </summary>
        Protected Overrides Function Valid(ByVal index As Integer, ByRef id As Integer) As Integer
            If MyBase.Valid(index, id) <> C_ID_INVALID Then
                Dim lcRow, i As Integer
                For i = 0 To dvData.Count - 1
                    lcRow = i
                    If lcRow <> Grid1Loc.CurrentRowIndex AndAlso CInt(dvData(lcRow)("_IDPHIDTYPE")) = id Then
                        MessageBox.Show(GetTextById(id).Trim & " type is already present.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return C_ID_INVALID
                    End If
                Next
                Return id
            Else
                Return C_ID_INVALID
            End If
        End Function

        ''' <summary>
        ''' Index 2 with AllowAddItem is reset to 0, which raises this event again and stores item
        ''' 0's flag. Otherwise the chosen item's ItemsCol5 value is written to the current row's
        ''' ISINSUR.
        ''' </summary>
        Private Sub MyCmbPhysIDType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
            If SelectedIndex > -1 And Grid1Loc.CurrentRowIndex > -1 Then
                If SelectedIndex = 2 And AllowAddItem Then
                    SelectedIndex = 0 'do not allow adding in this combo
                    Exit Sub
                End If
                dvData(Grid1Loc.CurrentRowIndex).Row("ISINSUR") = CInt(ItemsCol5(SelectedIndex))
            End If
        End Sub

    End Class


    ''' <summary>
    ''' Anesthesia locks the same billing flags as a cancel visit through SetControls, but unlike
    ''' ChIsCancelVs it does not zero the unit or amounts.
    ''' </summary>
    Private Sub ChIsAnesthesia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsAnesthesia.CheckedChanged
        SetControls()
    End Sub


End Class
