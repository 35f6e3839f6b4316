' Dialog that collects a month, year and provider for the aging payments report. At construction,
' FormNew reloads the provider list and fills the month and year from Params, which LoadData gets
' from RP.LoadRptAgingPaymentsParams. On OK, SaveData writes the controls back into Params and
' passes them to RP.SaveRptAgingPaymentsParams. The report is then built from those values and
' shown in a separate viewer window.
Imports ReportsLibrary

Public Class FrRptAgingPayments
    Inherits RalmeVio.bsFormRf
    ''' <summary>
    ''' SaveData fills this from the controls, and BtOkClick then reads IdProvider from it, so
    ''' SaveData must run first.
    ''' </summary>
    Private Params As RptAgingPayments.RptParams
    Private IsGridFilled As Boolean
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub
Private Sub FormNew()
        ' The wait cursor stays on until FormShown restores the default.
        Me.Cursor = Cursors.WaitCursor
        PcUgol.Image = IC.Ugol
        CmProviders.ReloadData()
        LoadData()
        WaitDelete()
End Sub
#End Region

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        NumMonth.Focus()
    End Sub

    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOkClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If CheckData() Then
            Me.Cursor = Cursors.WaitCursor
            ' The report only runs and the form only closes when SaveData returns True.
            If SaveData() Then
                Dim IParams As New ReportsLibrary.AgingPaymentsReport.ReportParams
                IParams.PMonth = CInt(NumMonth.Value)
                IParams.PYear = CInt(NumYear.Value)
                IParams.IdProvider = Params.IdProvider
                ' True only when the combo holds C_ID_ALLPROVIDERS, which matches the flag that
                ' SaveData stores.
                IParams.IsAllProviders = (CmProviders.Value = C_ID_ALLPROVIDERS)
                Dim ViewPrint As New ReportsLibrary.AgingPaymentsReport(IParams, DM.GetConnection)
                ' The viewer opens without blocking, so this dialog can close right after.
                Dim Frm As New FrReportsViewer(ViewPrint.RunReport())
                Frm.Show()
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
        End If
    End Sub
    Private Function LoadData() As Boolean
        ' The current month and year go in first, and the values loaded into Params then overwrite
        ' them.
        NumMonth.Value = Now.Month
        NumYear.Value = Now.Year
        Params = RP.LoadRptAgingPaymentsParams
        NumMonth.Value = Params.Month
        NumYear.Value = Params.Year
        Return True
    End Function

    Private Function CheckData() As Boolean
        Return True
    End Function

    Private Function SaveData() As Boolean
        Params.Month = CInt(NumMonth.Value)
        Params.Year = CInt(NumYear.Value)
        Params.IdProvider = CmProviders.Value
        Params.IsAllProviders = (CmProviders.Value = C_ID_ALLPROVIDERS)
        RP.SaveRptAgingPaymentsParams(Params)
        Return True
    End Function
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
    End Sub

End Class
