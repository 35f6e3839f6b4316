' Collects a provider and a date range for the referrals report, and remembers the last choices
' between runs. The constructor loads the saved parameters into the controls, and OK validates the
' dates, saves them back through RP and passes the same RptParams object to RptReferrals to build
' and preview the report.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Public Class FrReferrals
    Inherits bsFormRf

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call FormNew()
    End Sub

    Public dvData As DataView
    Private Params As RptReferrals.RptParams

#Region " Subs "

    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Call LoadData()
        Call WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        TxFrom.Focus()
    End Sub

    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' A value equal to #12/30/1899# is treated as a date that was not entered.
        If TxFrom.Value = #12/30/1899# Then
            MsgBox("Please enter date from", MsgBoxStyle.OkOnly, "Referrals report")
            TxFrom.Focus()
            Exit Sub
        End If
        If TxTo.Value = #12/30/1899# Then
            MsgBox("Please enter date to", MsgBoxStyle.OkOnly, "Referrals report")
            TxTo.Focus()
            Exit Sub
        End If
        ' A reversed range is put in order before it is copied into Params, so From 3/10 with To
        ' 3/1 becomes 3/1 to 3/10.
        If TxFrom.Value > TxTo.Value Then swap(TxTo.Value, TxFrom.Value)

        Params.IdProvider = CmProvider.Value
        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value

        RP.SaveRptReferralsParams(Params)

        Dim RptObj As New RptReferrals(Params)
        RptObj.RunReport()
        Me.Close()
    End Sub

    Private Sub LoadData()
        ' The list is configured before ReloadData and filled before Value is set, so the saved
        ' provider id can be selected, including the all-providers entry.
        CmProvider.AllowEmptyValue = False
        CmProvider.AllowAddItem = False
        CmProvider.AllowAllProviders = True
        CmProvider.ReloadData()

        Params = RP.LoadRptReferralsParams
        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo
        CmProvider.Value = Params.IdProvider
    End Sub

#End Region

End Class
