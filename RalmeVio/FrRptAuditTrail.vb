''' <summary>
''' Collects a date range and a user choice for the audit trail report, then runs it. On OK,
''' CheckData validates the dates, SaveData packs them into RptAuditTrail.RptParams, and
''' RptAuditTrail runs with those parameters. The dates default to yesterday through today. The
''' Clear button opens FrClearAuditTrail modally.
''' </summary>
Public Class FrRptAuditTrail
    ''' <summary>
    ''' Set once when the form is built, so a form left open past midnight keeps the earlier day for
    ''' its defaults and the future-date check.
    ''' </summary>
    Dim Today As Date = Date.Now.Date
    Dim Params As RptAuditTrail.RptParams

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

#End Region

    Private Sub FormNew()
        WaitDelete()
        TxFrom.Text = CStr(Today.AddDays(-1))
        TxTo.Text = CStr(Today)
        CmAuditTrail.AllProvidersString = "All Users"
        CmAuditTrail.ReloadData()
    End Sub
    Private Function CheckData() As Boolean
        If CDate(TxFrom.Text) > Today Or CDate(TxTo.Text) > Today Then
            MsgBox("There is no data for future date", MsgBoxStyle.OkOnly, "Audit Trial report")
            TxFrom.Focus()
            Return False
        Else
            ' A reversed range is swapped rather than rejected, e.g. From 5 Mar and To 1 Mar
            ' become 1 Mar to 5 Mar.
            If CDate(TxFrom.Text) > CDate(TxTo.Text) Then
                Dim S As String = TxFrom.Text
                TxFrom.Text = TxTo.Text
                TxTo.Text = S
            End If
        End If
        Return True
    End Function
    Private Function SaveData() As Boolean
        Params = New RptAuditTrail.RptParams
        ' IsAllUsers marks the all-users entry. IdUser is still copied from the combo in both
        ' cases.
        If CmAuditTrail.Value = C_ID_ALLPROVIDERS Then
            Params.IsAllUsers = True
        Else
            Params.IsAllUsers = False
        End If
        Params.IdUser = CmAuditTrail.Value

        Params.ReportFrom = CDate(TxFrom.Text)
        Params.ReportTo = CDate(TxTo.Text)


        Return True
    End Function
    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If CheckData() Then
            Cursor = Cursors.WaitCursor
            If SaveData() Then
                Dim RP As New RptAuditTrail(Params)
                ' If the report fails, the form stays open with the cursor restored so the user
                ' can try again.
                If Not RP.RunReport() Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                Cursor = Cursors.Default
                Me.Close()
            End If
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClear.Click
        Using Fr As New FrClearAuditTrail
            Fr.ShowDialog()
        End Using
    End Sub

End Class
