''' <summary>
''' Edit form for one diagnosis record. The Id constructor chooses the mode: Id 0 means a new
''' record, and any other value edits the existing row. FormNew fills the fields from DM.Diagnos,
''' and BtSave_Click writes them back through DM.Diagnos2. For a new code, it first rejects a code
''' that already exists in the same volume. After saving, it refreshes the code list and drops
''' cached diagnosis data.
''' </summary>
Public Class FrDiagCodeEdit
    Inherits bsFormEdit
    Private Id As Integer
    Private Mode As Integer

    Private Class ComboItem
        Public Key As Integer
        Public Value As String
        Public Sub New(Key As Integer, Value As String)
            Me.Key = Key
            Me.Value = Value
        End Sub
        Public Overrides Function ToString() As String
            Return Value
        End Function
    End Class

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(Id As Integer)
        Me.Id = Id
        If Me.Id = 0 Then Mode = C_NEW Else Mode = C_EDIT
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        Dim Dr As DataRow
        CmDiagnosVolume.ReloadData()
        If Mode = C_NEW Then
            Text = "Edit New Diagnosis Data"
            TxCode.Enabled = True
        Else
            Text = "Edit Diagnosis Data"
            ' The code can't be changed on existing records, so the duplicate check only runs for
            ' new ones.
            TxCode.Enabled = False
            Dr = DM.Diagnos.GetRowById(Id)
            ' If no row matches the Id, the fields stay blank but the form still opens.
            If Not Dr Is Nothing Then
                FillTxText(TxCode, Dr("Code"))
                FillTxText(TxSCut, Dr("SCut"))
                FillTxText(TxName, Dr("Name"))
                ChInActive.Checked = CBool(Dr("IsInActive"))
                LbInformal1.Visible = False
                LbInformal2.Visible = False
                CmDiagnosVolume.Value = CInt(Dr("Ver"))
            End If
        End If
        If Not SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
        End If
        IsLoaded = True
    End Sub

    Private Sub FormShown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        If Mode = C_NEW Then
            TxCode.Focus()
        Else
            TxName.Focus()
        End If
    End Sub

    Private Sub SetControls()
        BtSave.Enabled = SC.GetRight("ENSETUP").CanAccess
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        ' A blank or whitespace-only code stops the save and returns focus to the code field.
        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Exit Sub
        End If
        Dim Dr As DataRow
        If Mode = C_NEW Then
            Dr = DM.Diagnos2.GetNewRow()
        Else
            Dr = DM.Diagnos2.GetRowById(Id)
            ' If the row has been deleted since the form opened, the save does nothing and the
            ' form stays open.
            If Dr Is Nothing Then Exit Sub
        End If
        Dr("CODE") = TxCode.Text.Trim
        Dr("SCUT") = TxSCut.Text.Trim
        Dr("NAME") = TxName.Text.Trim
        Dr("ISINACTIVE") = ChInActive.Checked
        Dr("VER") = CmDiagnosVolume.Value
        If Mode = C_NEW Then
            ' The codes are compared trimmed and upper-cased, so "a1 " clashes with "A1" in the
            ' same volume. The code text is escaped before it goes into the SQL.
            Dim Al = "SELECT 1 from Diagnos where upper(trim(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TxCode.Text.Trim.ToUpper) & "' AND VER = " & CStr(CmDiagnosVolume.Value)
            If DM.GetDataCount(Al) > 0 Then
                MsgBox("Code " & Trim(TxCode.Text) & "  already exist, please enter another", CStl(MsgBoxStyle.Exclamation), "Save New Diagnosis")
                TxCode.Focus()
                Exit Sub
            End If
            Dr("ISUSERDIAG") = True
            DM.Diagnos2.SaveRow(Dr)
        Else
            DM.Diagnos2.SaveRowById(Dr, Id)
        End If
        RF.RefreshData(RF.C_DiagCodes)
        ' These two resets clear the cache, so the next read reloads the changed data.
        DM.AlDiagnos = Nothing
        DM.Diagnos.IsLoaded = False
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' This tells RF the form is gone once its window handle is destroyed.
        RF.Close(Me)
    End Sub

End Class
