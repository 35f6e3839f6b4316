''' <summary>
''' Edits one report-settings record: a name, X/Y offsets (LX, LY) and scale factors (KX, KY), saved
''' under the form's report type. The constructor sets the record id and the new-or-edit mode.
''' FormNew then loads the row from DM.RepSet into the controls and locks them for users without the
''' ENSETUP right. Saving writes the controls back and leaves this record as the one flagged ISLAST.
''' </summary>
Public Class FrReportSetupEdit1500Form
    Public CurID As Integer
    Dim rwRepSet As DataRow
    Dim Mode As Integer
    Dim CurReportType As String ' tip formy
    '-------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub
    '-------------------------------------------------------------------------------
    Public Sub New(ByVal lnCurId As Integer, lcCurReportType As String)
        CurID = lnCurId
        ' An id of zero means a new record. Mode must be set before FormNew, which picks the
        ' caption and defaults from it.
        If lnCurId = 0 Then Mode = C_NEW Else Mode = C_EDIT
        CurReportType = lcCurReportType
        InitializeComponent()
        FormNew()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub FormNew()
        If Mode = C_NEW Then Text = "Edit New Report Settings" Else Text = "Edit Report Settings"

        rwRepSet = DM.RepSet.GetRowAddById(CurID)
        ' If no row comes back, nothing is filled or locked.
        If Not rwRepSet Is Nothing Then
            FillTxText(TxName, rwRepSet.Item("NAME"))
            TxLY.Value = rwRepSet.Item("LY")
            TxLX.Value = rwRepSet.Item("LX")
            TxKX.Value = rwRepSet.Item("KX")
            TxKY.Value = rwRepSet.Item("KY")

            ' The second-page option is hidden and cleared, so PRINTPAGE2 is always saved as
            ' False.
            ChPrintSecondPage.Checked = False
            ChPrintSecondPage.Visible = False

            If Mode = C_NEW Then
                ' New records start with no offset and a scale of 1, replacing the loaded values.
                TxLY.Value = 0
                TxLX.Value = 0
                TxKX.Value = 1
                TxKY.Value = 1
            End If

            If Not SC.GetRight("ENSETUP").CanAccess Then
                BtSave.Enabled = False
                TxName.Enabled = False
                TxLX.Enabled = False
                TxLY.Enabled = False
                TxKX.Enabled = False
                TxKY.Enabled = False
            End If
        End If
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        TxName.Focus()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' A blank or whitespace-only name cancels the save and returns focus to the name box.
        If Trim(TxName.Text) = "" Then
            TxName.Focus()
            Exit Sub
        End If
        rwRepSet.Item("NAME") = TxName.Text
        rwRepSet.Item("TYPE") = CurReportType
        rwRepSet.Item("LX") = TxLX.Value
        rwRepSet.Item("LY") = TxLY.Value
        rwRepSet.Item("KX") = TxKX.Value
        rwRepSet.Item("KY") = TxKY.Value
        rwRepSet.Item("PRINTPAGE2") = ChPrintSecondPage.Checked
        rwRepSet.Item("ISLAST") = True

        ' The first save supplies the id a new record needs. The update then clears ISLAST on
        ' every REPSET row, including this one, so the flag is set again by id before the second
        ' save.
        CurID = DM.RepSet.SaveRowById(rwRepSet, CurID)
        DM.Execute("update REPSET set ISLAST =0")
        DM.RepSet.GetRowById2(CurID).Item("ISLAST") = True
        CurID = DM.RepSet.SaveRowById(rwRepSet, CurID)
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------
End Class
