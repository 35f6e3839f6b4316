''' <summary>
''' A Windows form for adding or editing one service line of a claim, with the parent form passed in
''' owning the data. The two constructors choose add or edit mode: edit mode fills the controls from
''' a DataRowView. Choosing a code or revenue code fills units, fee and any empty modifiers from the
''' code record, and editing units rescales the dollar amount. Saving validates the controls and
''' then either writes them back into the edited row or fills a new row from the parent. In add
''' mode, Save &amp; Add resets the form for the next line instead of closing.
''' </summary>
Public Class FrUB04ProcEdit

    ''' <summary>
    ''' Row position handed back to the parent's UpdateRowTransact in edit mode; it stays -1 in add
    ''' mode.
    ''' </summary>
    Private Index As Integer = -1
    Private myParent As Form
    Public Sub New(ByVal f As Form)
        MyBase.New()
        myParent = f
        ' FormMode must be set before FormNew runs, because FormNew picks the window title from
        ' it.
        FormMode = Main.C_NEW

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Sub New(ByVal f As Form, ByVal rw As DataRowView, ByVal indx As Integer)
        MyBase.New()

        myParent = f

        ' rwEdit is assigned before FormNew and LoadData run, since both read from it.
        rwEdit = rw
        FormMode = Main.C_EDIT
        Index = indx

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
        LoadData()
        'Add any initialization after the InitializeComponent() call
    End Sub
    Private Sub FormNew()
        Select Case FormMode
            Case Main.C_NEW

                Text = "Add New Service Line"

            Case Main.C_EDIT
                Text = "Edit Service Line"
                If IsDev Then
                    Text = Text & " -- " & rwEdit("ID").ToString
                End If
        End Select
        ' The date starts empty; the LostFocus handler later replaces an empty date with today.
        TxTransDate.Value = CDATE_EMPTY
        CmHPPS.ReloadData()
        CmUBRev.ReloadData()
        CmModif1A.ReloadData()
        CmModif1B.ReloadData()
        CmModif1.ReloadData()
    End Sub
    ''' <summary>
    ''' Codes are loaded before units and dollars, and dollars come last. The stored charge
    ''' therefore ends up in place over any amounts the code and unit change handlers computed along
    ''' the way.
    ''' </summary>
    Private Sub LoadData()
        TxTransDate.Value = rwEdit("SERVFROM")
        CmHPPS.Value = rwEdit("IDUBCODE")
        CmUBRev.Value = rwEdit("IDUBREV")
        CmModif1A.Value = rwEdit("IDMODIF1")
        CmModif1B.Value = rwEdit("IDMODIF2")
        CmModif1.Value = rwEdit("IDMODIF3")
        TxUnits.Value = rwEdit("UNITSDAYS")
        TxDollars.Value = rwEdit("UNITSCHARG")
        TxNonCovered.Value = rwEdit("NONCVRCHRG")
    End Sub
    Private Sub TxTransDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxTransDate.LostFocus
        ' An empty date on leaving the field becomes today, so the save check only fails if the
        ' field is never visited.
        If TxTransDate.Value = CDATE_EMPTY Then
            TxTransDate.Value = Date.Today
        End If
    End Sub
    ''' <summary>
    ''' With a revenue code chosen, this looks up the record for the code selected in CmHPPS. When
    ''' only units changed, the fee is prorated. Otherwise units and fee are replaced and only the
    ''' empty modifiers are filled.
    ''' </summary>
    Private Sub CalculateUnitsOrDays(ByVal IsChangeUnits As Boolean)
        Dim ubc As arUbCodes.drUBCode
        If CmUBRev.Value > 0 Then
            ubc = DM.UBCodes.GetUBCode(CmHPPS.Value)
            If IsChangeUnits Then
                If ubc.Units <> 0 Then
                    ' E.g. Fee 120, Units 4 and 3 units entered gives 120 / 4 * 3 = 90. A record
                    ' with zero units leaves the dollars unchanged.
                    Me.TxDollars.Value = (ubc.Fee / ubc.Units) * Me.TxUnits.Value
                End If
            Else
                ' This overwrites any units or dollars the user typed earlier whenever either code
                ' changes.
                TxUnits.Value = ubc.Units
                TxDollars.Value = ubc.Fee
                If CmModif1A.Value = 0 Then
                    CmModif1A.Value = ubc.IdModifier1
                End If
                If CmModif1B.Value = 0 Then
                    CmModif1B.Value = ubc.IdModifier2
                End If
                If CmModif1.Value = 0 Then
                    CmModif1.Value = ubc.IdModifier3
                End If
            End If
        ElseIf CmHPPS.Value > 0 AndAlso CmUBRev.Value = 0 Then
            ' With a code but no revenue code, the revenue code is taken from the code record.
            ubc = DM.UBCodes.GetUBCode(CmHPPS.Value)
            CmUBRev.Value = ubc.IdUBRev
        End If
    End Sub
    Private Sub CmUBRev_ValueChanged() _
        Handles CmHPPS.ValueChanged, CmUBRev.ValueChanged
        'Here lookup the ubCode
        'get the fee, and put it in Dollars.
        CalculateUnitsOrDays(False)
    End Sub

    Private Sub ResetForm()

        TxTransDate.Value = CDATE_EMPTY
        CmHPPS.Value = C_ID_EMPTY
        CmUBRev.Value = C_ID_EMPTY
        CmModif1A.Value = C_ID_EMPTY
        CmModif1B.Value = C_ID_EMPTY
        CmModif1.Value = C_ID_EMPTY


        TxDollars.Value = 0
        ' Units reset to 1, not 0, for the next line.
        TxUnits.Value = 1
        TxNonCovered.Value = 0
        TxTransDate.Focus()

    End Sub
    Private Sub AddItem(ByVal AddMore As Boolean)


        ' Saving needs a date and a positive revenue code. Otherwise focus moves to the missing
        ' field and nothing is written.
        If TxTransDate.Value = CDATE_EMPTY Then
            TxTransDate.Focus()
            Return
        End If

        If CmUBRev.Value <= 0 Then
            CmUBRev.Focus()
            Return
        End If

        ' Each combo's ID and its display text are both stored, so the parent can show the codes
        ' without another lookup.
        If FormMode = C_EDIT Then
            rwEdit("SERVFROM") = TxTransDate.Value
            rwEdit("IDUBCODE") = CmHPPS.Value
            rwEdit("HPPSCODE") = CmHPPS.Text
            rwEdit("IDUBREV") = CmUBRev.Value
            rwEdit("REVCODE") = CmUBRev.Text
            rwEdit("IDMODIF1") = CmModif1A.Value
            rwEdit("MODIF1") = CmModif1A.Text
            rwEdit("IDMODIF2") = CmModif1B.Value
            rwEdit("MODIF2") = CmModif1B.Text
            rwEdit("IDMODIF3") = CmModif1.Value
            rwEdit("MODIF3") = CmModif1.Text
            rwEdit("UNITSDAYS") = TxUnits.Value
            rwEdit("UNITSCHARG") = TxDollars.Value
            rwEdit("NONCVRCHRG") = TxNonCovered.Value
            ' Edit mode always closes, even from Save & Add.
            CType(myParent, FrClaimUB04Edit).UpdateRowTransact(rwEdit, Index)

            Close()
        Else
            Dim drNew As DataRow = CType(myParent, FrClaimUB04Edit).GetNewRowTransact()
            drNew("SERVFROM") = TxTransDate.Value
            drNew("IDUBCODE") = CmHPPS.Value
            drNew("HPPSCODE") = CmHPPS.Text
            drNew("IDUBREV") = CmUBRev.Value
            drNew("REVCODE") = CmUBRev.Text
            drNew("IDMODIF1") = CmModif1A.Value
            drNew("MODIF1") = CmModif1A.Text
            drNew("IDMODIF2") = CmModif1B.Value
            drNew("MODIF2") = CmModif1B.Text
            drNew("IDMODIF3") = CmModif1.Value
            drNew("MODIF3") = CmModif1.Text
            drNew("UNITSDAYS") = TxUnits.Value
            drNew("UNITSCHARG") = TxDollars.Value
            drNew("NONCVRCHRG") = TxNonCovered.Value
            ' ID 0 marks the row as not yet stored.
            drNew("ID") = 0
            CType(myParent, FrClaimUB04Edit).SetRowTransact(drNew)

            If AddMore Then
                ResetForm()

            Else
                Close()
            End If
        End If

    End Sub
    Private Sub BtSaveAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSaveAdd.Click

        AddItem(True)
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub


    Private Sub FrUB04ProcEdit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The form is shifted 100 pixels up after it first appears.
        Me.Top = Me.Top - 100
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        AddItem(False)
    End Sub



    ''' <summary>
    ''' Changing units only prorates the dollars; the codes and modifiers stay as they are.
    ''' </summary>
    Private Sub TxUnits_ValueChanged() Handles TxUnits.ValueChanged
        CalculateUnitsOrDays(True)
    End Sub


End Class
