''' <summary>
''' Edits one UB code record in a dialog. A constructor takes the record as empty, fetched by Id, or
''' passed in, and then FormNew sets the mode from its Id. FormNew also reloads the five combo
''' boxes, copies the record's fields into the controls and sets which controls are enabled. On
''' save, CheckData must pass before SaveData writes the control values back into the same record
''' object and stores it, and then the dialog closes with OK.
''' </summary>
Public Class FrUBCodeEdit
    Private UbCode As arUbCodes.drUBCode
    Private FormMode As Integer
    Private IsCopy As Boolean = False

    Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(IdCode As Integer, IsCopy As Boolean)

        Me.IsCopy = IsCopy
        InitializeComponent()
        UbCode = DM.UBCodes.GetUBCode(IdCode)
        ' Clearing the Id makes FormNew choose new mode for a copy, so TxCode stays editable and
        ' the uniqueness check in CheckData runs.
        If IsCopy Then UbCode.Id = 0
        FormNew()

    End Sub

    Public Sub New(ByVal Code As arUbCodes.drUBCode)
        UbCode = Code
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        Me.SuspendLayout()
        ' An Id of 0 selects C_NEW, and any other Id selects C_EDIT.
        If UbCode.Id = 0 Then
            Me.Text = "Edit New Code"
            FormMode = C_NEW
        Else
            Me.Text = "Edit Code"
            FormMode = C_EDIT
        End If


        ' The combo lists are reloaded before LoadData assigns the stored Ids as their values.
        CmUB04Qualifier.ReloadData()
        CmModifier1.ReloadData()
        CmModifier2.ReloadData()
        CmModifier3.ReloadData()
        CmUBRev.ReloadData()

        LoadData()
        SetControls()
        Me.ResumeLayout(False)
    End Sub

    Private Sub Form_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Left += GetRandPos()
        Top += GetRandPos()
    End Sub

    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxCode.Focus()
        ' For a copy, focus ends on TxScut, which overrides the TxCode focus set just before.
        If IsCopy Then TxScut.Focus()
    End Sub

    Private Sub SetControls()
        Select Case FormMode
            Case C_NEW
            Case C_EDIT
                ' An existing record's code is locked in edit mode, and CheckData only tests
                ' uniqueness in new mode.
                TxCode.Enabled = False
        End Select
        ' Save is enabled only when the "ENSETUP" right allows access, whatever the mode.
        BtSave.Enabled = SC.GetRight("ENSETUP").CanAccess
    End Sub
    Private Sub BtCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    Private Sub BtSave_Click(sender As System.Object, e As System.EventArgs) Handles BtSave.Click
        If Not CheckData() Then Exit Sub
        SaveData()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Function LoadData() As Boolean

        FillTxText(TxCode, UbCode.Code, 16)
        FillTxText(TxScut, UbCode.SCut, 16)
        TxFee.Value = UbCode.Fee
        TxUnits.Value = UbCode.Units

        CmUB04Qualifier.Value = UbCode.IdQualifier
        CmModifier1.Value = UbCode.IdModifier1
        CmModifier2.Value = UbCode.IdModifier2
        CmModifier3.Value = UbCode.IdModifier3
        CmUBRev.Value = UbCode.IdUBRev
        FillTxText(TxDesc, UbCode.Description, 99)

        IsLoaded = True

        Return True

    End Function

    Private Function CheckData() As Boolean
        If TxCode.Text.Trim = "" Then
            TxCode.Focus()
            Return False
        End If
        ' Uniqueness compares the trimmed, uppercased code joined to the shortcut, so code "AB"
        ' with shortcut "C" clashes with code "A" and shortcut "BC". Backslashes and single quotes
        ' are doubled so the text fits inside the SQL literal.
        If FormMode = C_NEW AndAlso DM.GetDataCount("SELECT COUNT(ID) FROM UBCODES WHERE UPPER(CONCAT(TRIM(CODE),TRIM(SCUT))) = '" & (TxCode.Text.Trim.ToUpper & TxScut.Text.Trim.ToUpper).Replace("\", "\\").Replace("'", "''") & "'") > 0 Then
            TxCode.Focus()
            MsgBox("Code : " & TxCode.Text.Trim & " is already in use, please enter unique code.")
            Return False
        End If
        Return True
    End Function

    Private Sub SaveData()
        ' The same record object loaded earlier is updated in place, with the text fields trimmed.
        UbCode.Code = TxCode.Text.Trim
        UbCode.SCut = TxScut.Text.Trim
        UbCode.Fee = TxFee.Value
        UbCode.Units = TxUnits.Value

        UbCode.IdQualifier = CmUB04Qualifier.Value
        UbCode.IdModifier1 = CmModifier1.Value
        UbCode.IdModifier2 = CmModifier2.Value
        UbCode.IdModifier3 = CmModifier3.Value
        UbCode.IdUBRev = CmUBRev.Value
        UbCode.Description = TxDesc.Text.Trim

        DM.UBCodes.SaveUbCode(UbCode)
        RF.RefreshData(RF.C_UBCodes)
    End Sub

    Private Sub Form_HandleDestroyed(sender As Object, e As System.EventArgs) Handles Me.HandleDestroyed
        RF.Close(Me)
    End Sub
End Class
