' A dialog for editing one transaction row: the constructor keeps the passed row, fee rate and
' mode, and FormNew copies the row's columns into the controls. Changing a modifier sets units to
' the sum of the modifiers' UNITADJ values, and any units change sets the charge to units times a
' rate. Save checks that a service date and at least one diagnosis are filled in, writes every
' control back into the same row and closes with OK. Cancel closes with Cancel without writing
' anything back to the row.
Option Explicit On 
Option Strict On

Public Class FrClaimsUB04EditTran
    Inherits RalmeVio.bsFormEdit

    ' 22.03.2006 - изменение при переходе на прямой доступ к данным
    Private rwTransact As DataRowView
    ''' <summary>
    ''' Compared only with C_NEW, to choose the window title.
    ''' </summary>
    Private Mode As Integer
    Private nFeeRate As Decimal
    ''' <summary>
    ''' When ProcIsDollars is True, CalculateChargeFields multiplies units by ProcDollars instead of
    ''' nFeeRate; CalculateUnitsOrDays resets both to 0 and False.
    ''' </summary>
    Private ProcDollars As Decimal = 0
    Private ProcIsDollars As Boolean = False
    Private Dp As dp6ServLines
    Private IdPriorAutOld As Integer = 0

    ''' <summary>
    ''' Save writes straight into the row object passed here, so the caller sees the edits without
    ''' any copy being returned.
    ''' </summary>
    Public Sub New(ByRef rw As DataRowView, ByVal nRate As Decimal, ByVal nMode As Integer, _
                   ByRef oDp As dp6ServLines)
        ' The wait cursor stays on until Form_Shown puts back the default cursor.
        Me.Cursor = Cursors.WaitCursor
        nFeeRate = nRate
        rwTransact = rw
        Mode = nMode
        'do spesifics for dataporet with buttons.
        Dp = oDp
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' FormNew has to run after InitializeComponent, because it fills controls that only exist
        ' once that call has run.
        FormNew()
    End Sub

#Region " Form Area "
    '---------------------------------------------------------------------------------------
    ' Procedure : FormNew
    ' DateTime  : 10/28/2004 13:54
    '---------------------------------------------------------------------------------------
    Private Sub FormNew()
        ' The lookup lists are reloaded before the row's IDs are assigned to these combos in the
        ' lines below.
        CmUBRev.ReloadData()
        CmHPPS.ReloadData()
        CmModif1.ReloadData()
        CmModif2.ReloadData()
        CmModif3.ReloadData()
        If Mode = C_NEW Then
            Me.Text = "Edit New Transaction Data"
        Else
            Me.Text = "Edit Transaction Data"
        End If
        ' 22.03.2006 - рефакторинг для прямого доступа
        TxDateFrom.Value = CDate(rwTransact("SERVFROM"))
        ' CInt and CDec throw if a column holds DBNull, so these columns must hold values; an ID
        ' of 0 is read as no selection, as ValidateData shows.
        CmDiagnos1.Value = CInt(rwTransact("IDDIAGNOS"))
        CmDiagnos2.Value = CInt(rwTransact("IDDIAGNOS2"))
        CmDiagnos3.Value = CInt(rwTransact("IDDIAGNOS3"))
        CmDiagnos4.Value = CInt(rwTransact("IDDIAGNOS4"))
        CmUBRev.Value = CInt(rwTransact("IDUBREV"))
        CmHPPS.Value = CInt(rwTransact("IDUBCODE"))
        CmModif1.Value = CInt(rwTransact("IDMODIF1"))
        CmModif2.Value = CInt(rwTransact("IDMODIF2"))
        CmModif3.Value = CInt(rwTransact("IDMODIF3"))
        TxUnitsOrDays.Value = CDec(rwTransact("UNITSDAYS"))
        ' UNITSCHARG is loaded after UNITSDAYS, so the stored charge overwrites any recalculation
        ' that the units assignment sets off through TxUnitsOrDays_ValueChanged.
        TxUnitsDlr.Value = CDec(rwTransact("UNITSCHARG"))

        ' The flags are set only after every control is filled, so loading the row does not leave
        ' the form marked as changed.
        IsDataChanged = False
        WarnOnDataChanged = True
        IsLoaded = True
        SetControls()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Form_Shown
    ' DateTime  : 12/27/2004 13:12
    '---------------------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Puts back the cursor that the constructor set to wait.
        Me.Cursor = Cursors.Default
        TxDateFrom.Focus()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : SetControls
    ' DateTime  : 10/26/2004 12:03
    '---------------------------------------------------------------------------------------
    Private Sub SetControls()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : BtClose_Click
    ' DateTime  : 10/26/2004 11:07
    '---------------------------------------------------------------------------------------
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' Closes without touching the row, so the caller gets Cancel and the row keeps its
        ' original values.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
#End Region

    '---------------------------------------------------------------------------------------
    ' Procedure : BtSave_Click
    ' DateTime  : 10/26/2004 11:07
    '---------------------------------------------------------------------------------------
    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Nothing is written back unless validation passes; on failure the dialog stays open with
        ' the user's input.
        If ValidateData() Then
            rwTransact("SERVFROM") = TxDateFrom.Value
            rwTransact("IDDIAGNOS") = CmDiagnos1.Value
            rwTransact("IDDIAGNOS2") = CmDiagnos2.Value
            rwTransact("IDDIAGNOS3") = CmDiagnos3.Value
            rwTransact("IDDIAGNOS4") = CmDiagnos4.Value
            rwTransact("IDMODIF1") = CmModif1.Value
            rwTransact("IDMODIF2") = CmModif2.Value
            rwTransact("IDMODIF3") = CmModif3.Value
            rwTransact("IDUBCODE") = CmHPPS.Value
            rwTransact("IDUBREV") = CmUBRev.Value
            rwTransact("UNITSCHARG") = TxUnitsDlr.Value
            rwTransact("UNITSDAYS") = TxUnitsOrDays.Value
            DialogResult = DialogResult.OK
            ' Cleared before Close, because the row now holds everything that was edited.
            IsDataChanged = False
            Close()
        End If

    End Sub

    Private Sub RbPatResp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetControls()
    End Sub

    '------------------ Нужно пересчитывать введенное количество юнитов -------------------
    '---------------------------------------------------------------------------------------
    ' Procedure : TxUnitsOrDays_ValueChanged
    ' DateTime  : 10/29/2004 11:57
    '---------------------------------------------------------------------------------------
    Private Sub TxUnitsOrDays_ValueChanged() Handles TxUnitsOrDays.ValueChanged
        ' Example: 3 units with nFeeRate 25.50 and ProcIsDollars False sets the charge to 76.50.
        CalculateChargeFields()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : CmXX_ValueChanged
    ' DateTime  : 10/29/2004 13:31
    '---------------------------------------------------------------------------------------
    Private Sub CmXX_ValueChanged()
        ' Полный пересчет для юнитов
        CalculateUnitsOrDays()
        ' Полный пересчет для $ и юнитов
        CalculateChargeFields()
        ' Units are recalculated before the charge because CalculateChargeFields reads
        ' TxUnitsOrDays; the units assignment itself also raises TxUnitsOrDays_ValueChanged, so
        ' the charge may be computed twice.
        SetControls()
    End Sub

    '-------------------------- А это автоматическое заполнение полей --------------------
    '---------------------------------------------------------------------------------------
    ' Procedure : CalculateUnitsOrDays
    ' DateTime  : 10/27/2004 12:26
    '---------------------------------------------------------------------------------------
    Private Sub CalculateUnitsOrDays()
        Dim rwModif As DataRow
        ' Adds up the UNITADJ values of each selected modifier; combos with value 0 are skipped.
        Dim nUnits As Integer = 0

        ' The dollar flag is reset on every recalculation, so CalculateChargeFields falls back to
        ' nFeeRate.
        ProcDollars = 0
        ProcIsDollars = False

        ' Example: modifier 1 with UNITADJ 2, modifier 2 with UNITADJ 1 and modifier 3 unset give
        ' 3 units.
        If CmModif1.Value > 0 Then
            rwModif = DM.Modifier.GetRowById2(CmModif1.Value)
            nUnits += CInt(rwModif("UNITADJ"))
        End If
        If CmModif2.Value > 0 Then
            rwModif = DM.Modifier.GetRowById2(CmModif2.Value)
            nUnits += CInt(rwModif("UNITADJ"))
        End If
        If CmModif3.Value > 0 Then
            rwModif = DM.Modifier.GetRowById2(CmModif3.Value)
            nUnits += CInt(rwModif("UNITADJ"))
        End If

        ' Replaces whatever units the user typed instead of adding to them; with no modifiers
        ' selected the units become 0.
        TxUnitsOrDays.Value = nUnits

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : CalculateChargeFields
    ' DateTime  : 10/27/2004 12:34
    ' Purpose   : Вычисляет значения полей на основании ввода
    '---------------------------------------------------------------------------------------
    Private Sub CalculateChargeFields()
        ' Example: 4 units at ProcDollars 10 gives 40, while the same 4 units at nFeeRate 12.5
        ' gives 50.
        If ProcIsDollars Then
            TxUnitsDlr.Value = TxUnitsOrDays.Value * ProcDollars
        Else
            TxUnitsDlr.Value = TxUnitsOrDays.Value * nFeeRate
        End If
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : ValidateData
    ' DateTime  : 10/26/2004 10:53
    '---------------------------------------------------------------------------------------
    Private Function ValidateData() As Boolean
        Dim sMsg As String = ""
        Dim sX As String

        ' This date counts as an empty date of service.
        If TxDateFrom.Value = #1/1/1900# Then
            sX = "Date of Service"
            AddErrorField(sMsg, sX)
        End If
        ' Надо проверит, заполнены ли все диагнозы
        If CmDiagnos1.Value = 0 AndAlso _
           CmDiagnos2.Value = 0 AndAlso _
           CmDiagnos3.Value = 0 AndAlso _
           CmDiagnos4.Value = 0 Then
            ' Fails only when all four diagnosis combos are 0; any one selected diagnosis is
            ' enough.
            sX = "Diagnosis"
            AddErrorField(sMsg, sX)
        End If

        ' Each failed check adds its field name, so the message lists every missing field at once,
        ' for example "Date of Service, Diagnosis".
        If sMsg.Length > 0 Then
            MessageBox.Show("You left following fields empty: " & sMsg & "." & vbCr & " Please fill them in before saving " & _
                "patient data.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : AddErrorField
    ' DateTime  : 10/26/2004 11:08
    '---------------------------------------------------------------------------------------
    Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
        ' The first name is stored as given, and each later name is trimmed and joined with a
        ' comma and a space.
        If sMessage.Length = 0 Then
            sMessage = sAdd
        Else
            sMessage &= ", " & sAdd.Trim()
        End If
    End Sub
End Class
