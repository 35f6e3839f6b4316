''' <summary>
''' An id of 0 means a new admission type. Any other id edits an existing row.
''' </summary>
Public Class FrAdmTypesEdit
    Inherits bsFormEdit

    Private rwAdmType As DataRow
    Private CurID As Integer
    Private Mode As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Mode is not set here and keeps its default value.
        FormNew()

    End Sub

    Public Sub New(ByVal lcCurId As Integer)
        CurID = lcCurId
        If CurID = 0 Then Mode = C_NEW Else Mode = C_EDIT
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()

    End Sub

    Private Sub FormNew()

        If Mode = C_NEW Then Text = "Edit New Admission Type" Else Text = "Edit Admission Type"
        rwAdmType = DM.AdmTypes.GetRowAddById(CurID)
        ' With no row, the fields stay empty and the rights check and WaitDelete are skipped.
        If rwAdmType Is Nothing Then Exit Sub

        FillTxText(TxName, rwAdmType.Item("NAME"))
        FillTxText(TxCode, rwAdmType.Item("CODE"))

        If Not SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
            TxName.Enabled = False
            TxCode.Enabled = False
        End If

        WaitDelete()

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.Cursor = System.Windows.Forms.Cursors.Default
        TxCode.Focus()

    End Sub

    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' -1 tells GetAdmTypeId callers nothing was saved. DialogResult is not OK, so the list
        ' does not reload.
        CurID = -1
        Me.Close()
    End Sub


    Private Sub BtSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

        If Trim(TxName.Text) = "" Then
            TxName.Focus()
            Exit Sub
        End If

        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Exit Sub
        End If

        rwAdmType.Item("ID") = CurID
        ' The row gets the code trimmed, as the checks use it; the name is kept as typed.
        rwAdmType.Item("Code") = Trim(TxCode.Text)
        rwAdmType.Item("NAME") = TxName.Text

        ' The duplicate check runs when adding or editing, against the trimmed code, skipping this row.
        If DM.AdmTypes.ValueIsNotUnique("CODE", Trim(TxCode.Text), CurID) Then
            MsgBox("Code " & Trim(TxCode.Text) & "  already exist, please enter another", CStl(MsgBoxStyle.Exclamation), "Save New Code")
            TxCode.Focus()
            Exit Sub
        End If

        ' The id returned from the save is kept for GetAdmTypeId.
        CurID = DM.AdmTypes.SaveRowById(rwAdmType, CurID)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Function GetAdmTypeId() As Integer
        Return CurID
    End Function


End Class
