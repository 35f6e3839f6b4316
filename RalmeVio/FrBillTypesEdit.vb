' Modal dialog that creates a new bill type or edits an existing one, chosen by which constructor
' is used. In edit mode the code box is disabled, so only the name can change. On save in new
' mode, the code must be non-blank and not already present, compared trimmed and
' case-insensitively. The row is then fetched or created through DM.BillTypes, filled and saved,
' and DialogResult OK closes the dialog so the caller reloads.
Option Explicit On
Option Strict On
Public Class FrBillTypesEdit

    ''' <summary>
    ''' 0 means a new record; LoadData and the save path pass it to DM.BillTypes as is.
    ''' </summary>
    Private CurId As Integer = 0
    Private FormMode As Integer

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.FormMode = C_NEW
        Me.FormNew()
    End Sub

    Public Sub New(ByVal CurId As Integer)
        MyBase.New()
        ' Set before FormNew runs, so FormNew sees the ID when it chooses the title and locks the
        ' code.
        Me.CurId = CurId
        Me.InitializeComponent()
        Me.FormMode = C_EDIT
        Me.FormNew()
    End Sub

    Private Sub FormNew()
        If CurId = 0 Then
            Text = "Edit New Bill Type"
        Else
            Text = "Edit Bill Type"
            TxCode.Enabled = False
        End If
        LoadData()
    End Sub

    Private Sub LoadData()
        FillTxText(TxCode, DM.BillTypes.GetCodeById(CurId))
        FillTxText(TxName, DM.BillTypes.GetNameById(CurId))
        ' Caps typed codes at 5 characters.
        TxCode.MaxLength = 5
    End Sub

    Private Function CheckData() As Boolean
        Dim tCount As Integer
        If TxCode.Text.Trim = "" Then
            TxCode.Focus()
            Return False
        End If
        ' Both sides are trimmed and uppercased, so "ab " matches a stored "AB" and is rejected as
        ' a duplicate.
        tCount = DM.GetDataCount("SELECT COUNT(ID) FROM BILLTYPES WHERE UPPER(TRIM(CODE)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TxCode.Text.Trim.ToUpper) & "'")
        If tCount > 0 Then
            TxCode.Focus()
            MessageBox.Show("Code : " & TxCode.Text.Trim & " is already in use, please enter unique code.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    Function GetBillTypeId() As Integer
        Return CurId
    End Function

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' The uniqueness check runs only in new mode; in edit mode the code box is disabled and
        ' the code cannot change.
        If FormMode = C_NEW Then
            If CheckData() = False Then Exit Sub
        End If

        Dim DRow As DataRow
        DRow = DM.BillTypes.GetRowAddById(CurId)
        DRow.Item("CODE") = TxCode.Text
        DRow.Item("NAME") = TxName.Text
        ' The ID returned by the save is kept in CurId, so after an add GetBillTypeId returns the
        ' new record's ID.
        CurId = DM.BillTypes.SaveRowById(DRow, CurId)
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub TxCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxCode.KeyPress
        If (e.KeyChar = Chr(13)) Then
            ' Enter moves focus to the next control in tab order instead of leaving a newline or
            ' beep.
            Me.SelectNextControl(TxCode, True, True, True, True)
        End If
    End Sub

    Private Sub TxName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxName.KeyPress
        If (e.KeyChar = Chr(13)) Then
            Me.SelectNextControl(TxName, True, True, True, True)
        End If
    End Sub

End Class
