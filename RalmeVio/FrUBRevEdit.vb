''' <summary>
''' Edits one revenue code row handed to the second constructor. FormNew picks add or edit mode from
''' the row's Id, copies the row into the controls through LoadData, then locks controls in
''' SetControls. On Save, CheckData requires a non-blank code; SaveData then copies the trimmed text
''' back into the same row object, passes it to DM.UBRevs.SaveRow and calls RF.RefreshData. The
''' parameterless constructor does not run FormNew, so UbRev stays unset.
''' </summary>
Public Class FrUBRevEdit
    Inherits bsFormRf
    Private UbRev As arUbRevs.drUBRev
    Private FormMode As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal Rev As arUbRevs.drUBRev)
        MyBase.New()
        UbRev = Rev
        InitializeComponent()
        FormNew()
    End Sub
    Private Sub FormNew()
        Me.SuspendLayout()
        ' An Id of 0 selects add mode with the "Add New" title; any other Id selects edit mode.
        If UbRev.Id = 0 Then
            Text = "Add New Revenue Code"
            FormMode = C_NEW
        Else
            Text = "Edit Revenue Code"
            FormMode = C_EDIT
        End If
        LoadData()
        SetControls()
        ' False resumes layout without forcing an immediate pass; the pending layout runs when the
        ' form is shown.
        Me.ResumeLayout(False)
    End Sub
#Region "Form Events"
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' set form position
        Me.Left = Me.Left + GetRandPos()
        Me.Top = Me.Top + GetRandPos()
    End Sub
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxCode.Focus()
    End Sub
    Private Sub SetControls()
        Select Case FormMode
            Case C_NEW

            Case C_EDIT
                ' In edit mode the code cannot be changed, so SaveData writes back the code
                ' LoadData filled in, trimmed.
                TxCode.Enabled = False
                ' The shortcut is locked only when it already holds text and IsUser is true; an
                ' empty shortcut stays editable.
                If TxScut.Text.Trim <> "" AndAlso IsUser Then
                    TxScut.Enabled = False
                End If
        End Select
        ' Applies in both modes, so without the ENSETUP right the form is view-only.
        BtSave.Enabled = SC.GetRight("ENSETUP").CanAccess
    End Sub
#End Region
#Region "Buttons"
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' When the code is blank the form stays open with focus on TxCode and no message.
        If CheckData() Then
            SaveData()
            Me.Close()
        End If
    End Sub
#End Region
#Region "Loading data in form"
    Private Function LoadData() As Boolean
        FillTxText(TxCode, UbRev.Code, 16)
        FillTxText(TxName, UbRev.Name, 40)
        FillTxText(TxScut, UbRev.SCut, 40)
        ChDays.Checked = UbRev.IsDays
        IsLoaded = True
        Return True
    End Function

    Private Function CheckData() As Boolean
        ' Trim makes a code of only spaces count as blank.
        If TxCode.Text.Trim = "" Then
            TxCode.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub SaveData()
        UbRev.Code = TxCode.Text.Trim
        UbRev.SCut = TxScut.Text.Trim
        UbRev.Name = TxName.Text.Trim
        UbRev.IsDays = ChDays.Checked
        DM.UBRevs.SaveRow(UbRev)
        RF.RefreshData(RF.C_UBRevs)
    End Sub
#End Region
#Region "Closing Form"
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' Runs however the form closes, whether by Save, Cancel or the window's close box.
        RF.Close(Me)
    End Sub
#End Region
End Class
