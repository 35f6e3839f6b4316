''' <summary>
''' Shows one claim's patient, total charge and transactions with their procedure codes, and lets
''' the user choose a date of service. The constructor loads the claim row and the transaction view
''' before InitializeComponent and FormNew run, so LoadData can bind them to the controls. Save and
''' Save-Edit both write the chosen date into the claim row, then close with OK or Retry. Cancel
''' writes nothing.
''' </summary>
Public Class FrSchRepProcedure

    Public rwClaim As DataRow
    Public dvTransact As DataView
    Public Sub New(ByVal IdClaim As Integer)
        MyBase.New
        rwClaim = DM.Claims.GetRowById(IdClaim)
        ' The LEFT JOIN keeps transactions with no matching procedure code, and their PROCCODE and
        ' PROCNAME come back null. IdClaim is an Integer, so the appended text holds only an
        ' optional sign and digits.
        dvTransact = DM.GetData("SELECT TRANSACT.ID as IDTRANS,SERVFROM,UNITSCHARG, trim(PC.CODE) as PROCCODE, trim(PC.NAME) as PROCNAME FROM TRANSACT LEFT JOIN PROCCODE PC on PC.ID = TRANSACT.IDPROCCODE WHERE IDCLAIMS = " + IdClaim.ToString)
        '
        ' This call is required by the Windows Form Designer.
        '
        InitializeComponent
        FormNew
    End Sub
    Private Sub FormNew
        ' The wait cursor set here stays until FormShown restores the default once the form is
        ' visible.
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Repeat Procedures, New Claim"
        LoadData
        SetControls
        Main.WaitDelete
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Me.TxDOS.Focus 
    End Sub
    Private Sub SetControls()
    End Sub
    Private Sub BtSaveClick(sender As System.Object, e As System.EventArgs) Handles BtSave.Click
        rwClaim("DOS") = TxDOS.Value
        Me.DialogResult = DialogResult.OK
        Me.Close
    End Sub
    Private Sub BtCancelClick(sender As System.Object, e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close
    End Sub
    Private Sub LoadData()
        TxPatient.Text = DM.Patient.GetFullName(CInt(rwClaim("IDPATIENT"))).Trim
        TxDos.Value = Today
        if (TxDos.Value = #1/1/1900#) then TxDos.Value = Today
        GridProcs.AddColumnId("IDTRANS")
        GridProcs.AddColumnText("SERVFROM","DoS",70)
        GridProcs.AddColumnText("PROCCODE","Procedure",70)
        GridProcs.AddColumnText("PROCNAME","Description")
        GridProcs.AddColumnText("UNITSCHARG","Units",70, DataGridViewContentAlignment.MiddleRight)
        GridProcs.DataSource = dvTransact

        ' The format groups thousands and always shows two decimals, so a total of 1234.5 displays
        ' as "$ 1,234.50".
        TxTotalCharge.Text = CDec(rwClaim("TOTALCHARG")).ToString("$ ###,###.00")

    End Sub
    Private Function GetProc(ByVal Index As Integer) As String
        Dim rwView As DataRowView = dvTransact(Index)
        Dim rwProc As DataRow = DM.ProcCode.GetRowById2(CInt(rwView("IDPROCCODE")))
        Return (CStr(rwProc("CODE")).Trim + " " + CStr(rwProc("NAME"))) 
    End Function
    Public Overrides Sub RePos()
    End Sub
    Private Sub FormHandleDestroyed(sender As Object, e As System.EventArgs) Handles Me.HandleDestroyed
        ' Releases the form's references to the claim row and the view when the window handle is
        ' destroyed.
        rwClaim = Nothing
        dvTransact = Nothing
    End Sub

    Private Sub BtSaveEdit_Click(sender As System.Object, e As System.EventArgs) Handles BtSaveEdit.Click
        rwClaim("DOS") = TxDOS.Value
        ' Retry instead of OK lets the caller tell this button from Save, although both store the
        ' same date in the claim row.
        Me.DialogResult = DialogResult.Retry
        Me.Close
    End Sub

End Class
