''' <summary>
''' Lets the user pick claims from a caller-supplied DataView and reassign them to the patient. The
''' same dv feeds the grid and is read back on OK, and each selected claim gets one new
''' payment/adjustment row through DM.PaynAdj. Cancel closes without writing anything.
''' </summary>
Public Class FrRCM_Reassign
    Dim dv As DataView

    Public Sub New(dv As DataView)
        ' Stored before the designer setup so FormNew can bind it.
        Me.dv = dv
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        GridInit()
        GridClaims.DataSource = dv
    End Sub

    Private Sub GridInit()
        GridClaims.AddColumnId("ID")
        GridClaims.AddColumnText("PHYSCODE", "Provider")
        GridClaims.AddColumnText("FACILITYCODE", "Facility", 50)
        GridClaims.AddColumnText("INSURCODE", "Payer")
        GridClaims.AddColumnText("INSURPHONE", "Payer Phone")
        GridClaims.AddColumnText("PAN", "PAN")
        GridClaims.AddColumnText("PATLASTNAME", "Last Name")
        GridClaims.AddColumnText("PATFIRSTNAME", "First Name")
        GridClaims.AddColumnText("SERVFROM", "From")
        GridClaims.AddColumnText("SERVTO", "To")
        GridClaims.AddColumnText("STATUS", "Status")
        GridClaims.AddColumnText("BALANCE", "Balance")
        GridClaims.MultiSelect = True
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' The result is OK even if nothing is selected or the user answers No at the confirmation.
        DialogResult = DialogResult.OK
        doReassign()
        Me.Close()

    End Sub

    Private Sub doReassign()
        If GridClaims.IsSomeSelected Then
            If MsgBox("Action Center will Reassign " & GridClaims.SelectedRows.Count.ToString() & " Claim(s) to PATIENT, are you sure you want to continue?", vbYesNo, "Reassign Warning") = vbYes Then
                ' There is one saved record per selected row, and rows are processed in
                ' SelectedRows order.
                For Each row As DataGridViewRow In GridClaims.SelectedRows
                    Dim RowPnb As DataRow = DM.PaynAdj.GetNewRow
                    ' row.Index works as a dv position because the grid is bound to this same
                    ' view.
                    RowPnb("IDCLAIMS") = dv.Item(row.Index).Item("ID")
                    RowPnb("IDPATIENT") = dv.Item(row.Index).Item("IDPATIENT")
                    ' The reassigned amount is the claim's whole current balance.
                    RowPnb("AMOUNT") = dv.Item(row.Index).Item("BALANCE")
                    RowPnb("PNBDATE") = Today
                    RowPnb("PNBTYPE") = CN_REASSIGN_8
                    RowPnb("PNBTYPE2") = CN_PATIENT_3
                    DM.PaynAdj.SaveRow(RowPnb)

                Next
            End If
        End If
    End Sub

End Class
