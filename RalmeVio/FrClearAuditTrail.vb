''' <summary>
''' Lets the user set the AUDTRLDAYS value held in row 0 of the SysInfo table. At construction the
''' value is loaded into NumUDdaysNo. On OK it is written back, the row is saved by its ID and
''' SI.LoadData is called. Cancel closes without saving.
''' </summary>
Public Class FrClearAuditTrail

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        WaitDelete()
        SetControls()
    End Sub

    Private Sub SetControls()
        Dim DR As DataRow
        ' Rows(0) throws on an empty table, so the table must hold at least one row.
        DR = DM.SysInfo.GetDataView.Table.Rows(0)
        NumUDdaysNo.Value = DR.Item("AUDTRLDAYS")

    End Sub
    Private Function CheckData() As Boolean
        Return True
    End Function

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        Dim DR As DataRow
        DR = DM.SysInfo.GetDataView.Table.Rows(0)
        DR.Item("AUDTRLDAYS") = Convert.ToInt32(NumUDdaysNo.Value)
        DM.SysInfo.SaveRowById(DR, CInt(DR.Item("ID")))
        SI.LoadData()
        Me.Close()
    End Sub
End Class
