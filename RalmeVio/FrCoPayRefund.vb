''' <summary>
''' Shows the refunds recorded against one copay in a grid and lets the user add, edit or delete
''' them. The constructor stores the copay id, credit and patient id, then FormNew sets the caption,
''' loads that copay's COPAYREFUND rows into dvCopayRefund and configures the grid. After a
''' FrRefundEdit dialog returns OK, or a delete is confirmed, the rows are reloaded, rebound to the
''' grid and the first row is selected. Closing the form through BtClose reports DialogResult.OK.
''' </summary>
Public Class FrCoPayRefund
    Inherits bsFormRf

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The fields are set before FormNew runs because the caption and the query both read IdCopay
    ''' and Credit.
    ''' </summary>
    Sub New(ByVal IdCopay As Integer, ByVal Credit As Double, ByVal nIdPatient As Integer)
        MyBase.New()
        InitializeComponent()
        Me.IdCopay = IdCopay
        Me.Credit = Credit
        IdPatient = nIdPatient
        FormNew()
    End Sub

#End Region ' Windows Form Designer generated code

    Private IdCopay As Integer = 0
    Private Credit As Double = 0
    Private IdPatient As Integer = 0
    Private dvCopayRefund As DataView

#Region " Form Events "

    Private Sub FormNew()
        ' When Main.IsDev is true the copay id is appended to the caption; otherwise only the
        ' credit amount is shown.
        Text = _
        "Refund for a credit of $" + Credit.ToString + _
        CStr(IIf(Main.IsDev, " -- IdCopay : " + IdCopay.ToString, ""))

        ' If the query returns Nothing, the grid is left unconfigured, since GridInit dereferences
        ' dvCopayRefund.Table.
        If Not LoadData() Then Return
        GridInit()
    End Sub

#End Region ' Form Events

#Region " Grid "

    Private Function LoadData() As Boolean
        ' The CASE maps IDPMTYPE to a PAYTYPE label: 1 is Cash, 2 is Check, 3 is Credit and 0 is
        ' blank; any other value gives NULL.
        Dim sSQL As String = "SELECT *, " + _
        "CASE IDPMTYPE WHEN 1 THEN 'Cash' " + _
        "WHEN 2 THEN 'Check' WHEN 3 THEN 'Credit'" + _
        "WHEN 0 THEN '' " + _
        "END AS 'PAYTYPE'" + _
        "FROM COPAYREFUND WHERE IDCOPAY = " + IdCopay.ToString

        dvCopayRefund = Main.DM.GetData(sSQL)
        If dvCopayRefund Is Nothing Then
            Return False
        End If
        Return True
    End Function

    Private Sub GridInit()

        ' The DataGrid applies this table style only when its MappingName matches the bound
        ' table's name.
        GridRefund.TableStyles(0).MappingName = dvCopayRefund.Table.TableName

        ' A width of 0 hides the id, but it stays at grid column 0, which BtDelete_Click reads by
        ' index.
        GridRefund.AddTextColumn("ID", "Id", 0)
        GridRefund.AddDateColumn("DATEREFUND", "Date", 80)
        GridRefund.AddTextColumn("REFUND", "Refund Amount", 100, 200, HorizontalAlignment.Right)
        GridRefund.AddTextColumn("PAYTYPE", "Pay Type", 110, 200)
        GridRefund.AddTextColumn("CHECKNO", "Check No.", 70, 200)

        GridRefund.IsUseSelectMode = True
        GridRefund.IsUseShiftSelectMode = False

        GridRefund.DataSource = dvCopayRefund
        GridRefund.SelectRow(0)
    End Sub

#End Region ' Grid

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        ' The caller receives OK whether or not any refund was changed.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Dim fr As New FrRefundEdit(0, IdCopay, IdPatient)
        Main.RF.RunModal(fr)
        If fr.DialogResult = DialogResult.OK Then
            If Not LoadData() Then Return
            GridRefund.DataSource = dvCopayRefund
            GridRefund.SelectRow(0)
        End If
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If dvCopayRefund Is Nothing OrElse dvCopayRefund.Table.Rows.Count = 0 Then Return
        ' CurrentRowIndex is used as an index into the view, so the id comes from the row at the
        ' grid's current position.
        Dim IdRefund As Integer = CInt(dvCopayRefund(GridRefund.CurrentRowIndex)("ID"))
        Dim fr As New FrRefundEdit(IdRefund, IdCopay, IdPatient)
        Main.RF.RunModal(fr)
        If fr.DialogResult = DialogResult.OK Then
            If Not LoadData() Then Return
            GridRefund.DataSource = dvCopayRefund
            GridRefund.SelectRow(0)
        End If
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If dvCopayRefund Is Nothing OrElse dvCopayRefund.Table.Rows.Count = 0 Then Return
        Dim sMsg As String
        ' The prompt text uses grid column 1 (the date) and column 2 (the refund amount).
        sMsg = CDate(GridRefund.Item(GridRefund.CurrentRowIndex, 1)).ToShortDateString + _
        " ( $" + CStr(GridRefund.Item(GridRefund.CurrentRowIndex, 2)).Trim + " ) "
        Dim IdRefund As Integer
        IdRefund = CInt(GridRefund.Item(GridRefund.CurrentRowIndex, 0))
        If IdRefund <= 0 Then Return
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox("Delete Refund " + sMsg + " ?", Main.CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), "Delete Refund") = Main.C_MB_YES Then
            Main.DM.CoPayRefund.DeleteRowById(IdRefund)
            ' The copay's refund balance is recalculated after the row is removed and before the
            ' grid is reloaded.
            Main.DM.UpdateCoPayRefundBalance(IdCopay)
            If Not LoadData() Then Return
            GridRefund.DataSource = dvCopayRefund
            GridRefund.SelectRow(0)
        End If

    End Sub
End Class
