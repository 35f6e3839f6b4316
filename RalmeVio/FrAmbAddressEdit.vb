''' <summary>
''' Edits one address row in a dialog. The constructor loads the row for the given Id and copies its
''' fields into the controls. Picking a zip code fills the city and state from the matching zip
''' record. Save requires a non-blank name, writes the controls back into the same row and stores
''' it. The id returned by that save is then readable through GetId after the dialog closes with OK.
''' </summary>
Public Class FrAmbAddressEdit
    Inherits bsFormRf
    Dim Id As Integer = 0
    Dim IdPatient As Integer = 0
    Dim rw As DataRow = Nothing
    Public Sub New(ByVal nId As Integer, ByVal IdPatient As Integer)
        Id = nId
        Me.IdPatient = IdPatient
        InitializeComponent()
        ' The state list is reloaded before FormNew assigns CmStates.Value from the row.
        CmStates.ReloadData()
        FormNew()
    End Sub

    Private Sub FormNew()
        rw = Main.DM.AmbTransAddr.GetRowAddById(Id)
        Main.FillTxText(TxName, rw("NAME"))
        Main.FillTxText(TxAddress1, rw("ADDRESS1"))
        Main.FillTxText(TxAddress2, rw("ADDRESS2"))
        TxZip.Text = rw("ZIP")
        TxZip.TextExt = rw("ZIPEXT")
        Main.FillTxText(TxCity, rw("CITY"))
        CmStates.Value = rw("IDSTATE")
        ChIsShared.Checked = rw("ISSHARED")
        ' When Id is 0, the shared box is checked regardless of the loaded ISSHARED value.
        If Id = 0 Then ChIsShared.Checked = True
    End Sub

    Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZip.ValueChanged
        ' This local rw shadows the form's field, so the zip row never replaces the row being
        ' edited.
        Dim rw As DataRow = Main.DM.ZipCodes.GetRowById2(data.Value)
        If rw IsNot Nothing Then
            TxCity.Text = CStr(rw("CITY")).Trim
            CmStates.Text = CStr(rw("STATE")).Trim
        End If
    End Sub


    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        ' If validation fails, the dialog stays open with focus on the name box.
        If Validate() Then
            SaveData()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Function Validate() As Boolean
        If TxName.Text.Trim.Length = 0 Then
            TxName.Focus()
            Return False
        End If

        Return True
    End Function
    Private Sub SaveData()
        rw("NAME") = TxName.Text.Trim
        rw("ADDRESS1") = TxAddress1.Text.Trim
        rw("ADDRESS2") = TxAddress2.Text.Trim
        rw("ZIP") = TxZip.Text
        rw("ZIPEXT") = TxZip.TextExt
        rw("CITY") = TxCity.Text.Trim
        rw("IDSTATE") = CmStates.Value
        ' The patient id from the constructor is written on every save.
        rw("IDPATIENT") = IdPatient
        rw("ISSHARED") = ChIsShared.Checked
        ' The returned id replaces Id, so GetId reports the stored row's id.
        Id = Main.DM.AmbTransAddr.SaveRowById(rw, Id)
    End Sub
    Public Function GetId() As Integer
        Return Id
    End Function
End Class
