' Edits a single copay credit record for one patient and provider. The constructor chooses new or
' edit mode from the id, fills the patient and provider labels, and then calls FormNew. FormNew
' gets the row from Main.DM.CoPay.GetRowAddById and copies its fields into the editors. Save
' checks the inputs, writes them back into that same row, passes it to SaveRowById, and closes
' with OK. Cancel closes without writing anything.
Imports System.Windows.Forms.DialogResult

Imports Telerik.Reporting
Imports Telerik.Reporting.Processing

Public Class FrCopayEdit
    Private rwCoPay As DataRow
    Private CurID, Mode As Integer
    Dim IdPatient As Integer
    Dim PatientPAN As String
    Dim PatientName As String
    Dim IdProvider as Integer=0
    Dim PatientDOB As Date

    Sub New(ByVal lCurId As Integer, ByVal nIdpatient as integer, byval lPatientPAN As String, ByVal lPatientName As String, ByVal lPatientDOB as Date , ByVal nIdProvider as Integer)
        CurID = lCurId
        ' An id of zero selects new mode. Any other value edits the record with that id.
        If lCurId = 0 Then
            Mode = Main.C_NEW
        Else
            Mode = Main.C_EDIT
        End If
        IdPatient = nIdpatient
        PatientPAN = lPatientPAN
        PatientName = lPatientName
        PatientDOB = lPatientDOB
        IdProvider = nIdProvider
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LbPAN.Text = PatientPAN
        LbName.Text = PatientName
        LbDOB.Text = PatientDOB.ToShortDateString()
        LbProvider.Text = Main.DM.Phys.GetFullNameById(IdProvider)
        ' FormNew writes into controls, so it has to run after InitializeComponent has created
        ' them.
        FormNew()
    End Sub

    Private Sub FormNew()

        rwCoPay = Main.DM.CoPay.GetRowAddById(Me.CurID)
        ' If no row comes back, the editors keep their designer values and the title is left
        ' unset.
        If Not rwCoPay Is Nothing Then
            Call CmPMType.ReloadData()
            If Mode = Main.C_NEW Then
                Text = "Edit New Credit Data"
                ' A new row gets today's date before the fields are copied, so the picker opens on
                ' today.
                rwCoPay("DATE") = Date.Today
            Else
                Text = "Edit Credit Data"
            End If
            TxDate.Value = rwCoPay("DATE")
            TxAmount.Value = rwCoPay("AMOUNT")

            CmPMType.Value = rwCoPay("IDPMTYPE")
            ' The check number is trimmed for display, and Save trims it again before storing it.
            TxCheck.Text = CType(rwCoPay("CHECKNO"), String).Trim
            TxCheck.MaxLength = 20

            ' Without the edit right on ENPATIENT, every editor and Save are disabled, which
            ' leaves the form read-only. Cancel stays usable.
            If Not Main.SC.GetRight("ENPATIENT").CanEdit Then
                TxDate.Enabled = False
                TxAmount.Enabled = False
                CmPMType.Enabled = False
                TxCheck.Enabled = False
                BtSave.Enabled = False
            End If
        End If

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = System.Windows.Forms.Cursors.Default
        If Mode = Main.C_NEW Then
            TxDate.Focus()
        Else
            TxDate.Focus()
        End If
    End Sub


    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Each check moves focus to the first failing field and returns without saving. The checks
        ' are, in order, the date literal, a zero amount and a zero payment type.
        If TxDate.Value = #12/30/1899# Then
            TxDate.Focus()
            Exit Sub
        End If
        If TxAmount.Value = 0 Then
            TxAmount.Focus()
            Exit Sub
        End If
        If CmPMType.Value = 0 Then
            CmPMType.Focus()
            Exit Sub
        End If
        rwCoPay("DATE") = TxDate.Value
        rwCoPay("IDPATIENT") = IdPatient
        rwCoPay("AMOUNT") = TxAmount.Value
        ' BALANCE is reset to the full amount on every save, including edits of an existing
        ' record.
        rwCoPay("BALANCE") = TxAmount.Value
        rwCoPay("IDPMTYPE") = CmPMType.Value
        rwCoPay("CHECKNO") = TxCheck.Text.Trim
        rwCoPay("IDPROVIDER") = IdProvider

        ' CurID is sent with the row. It is the same id used to fetch the row in FormNew.
        Call Main.DM.CoPay.SaveRowById(rwCoPay, CurID)

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Drops the row reference once the window handle is gone.
        rwCoPay = Nothing
    End Sub
End Class
