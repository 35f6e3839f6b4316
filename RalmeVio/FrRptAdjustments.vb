''' <summary>
''' A dialog that collects a date range, a provider and an insurance for the adjustments report,
''' then runs that report. On construction it loads the two combo lists, then fills the controls
''' from the saved parameters that Main.RP returns. OK validates the inputs and copies them back
''' into that same Params object. It then saves Params through Main.RP and passes it to
''' RptAdjustments to run the report. Params is the state shared by LoadData, SaveData and the
''' report, so LoadData must fill it before OK is pressed.
''' </summary>
Public Class FrRptAdjustments
    Private Params As RptAdjustments.RptParams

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

        Me.Cursor = Cursors.WaitCursor

        CmProvider.AllowEmptyValue = False
        CmInsurance.AllowEmptyValue = False


        CmInsurance.AllProvidersString = "All Insurances"
        CmInsurance.AllowAllProviders = True

        CmInsurance.ReloadData()
        CmProvider.ReloadData()

        ' LoadData sets the combo values, so it comes after both lists have been reloaded.
        LoadData()


        Main.WaitDelete()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'MultiForm
        Me.Left = Me.Left + Main.GetRandPos()
        Me.Top = Me.Top + Main.GetRandPos()

    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' This resets the wait cursor that FormNew set during construction.
        Me.Cursor = Cursors.Default
        TxFrom.Focus()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        Main.WaitShow()
        ' A failed check clears the wait display shown just above and keeps the form open, so the
        ' user can correct the input.
        If Not CheckData() Then
            Main.WaitDelete()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        If Not SaveData() Then
            Main.WaitDelete()
            Exit Sub
        End If

        Dim R As New RptAdjustments(Params)
        R.RunReport()

        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Function CheckData() As Boolean


        ' Equal dates pass this check, so a single-day range is accepted.
        If TxFrom.Value > TxTo.Value Then
            MsgBox("TO date must be greater than or equal to FROM date")
            TxFrom.Focus()
            Return False
        End If

        ' Any provider id of zero or below is rejected.
        If CmProvider.Value <= 0 Then
            MsgBox("Please select Provider.")
            CmProvider.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub LoadData()

        Params = Main.RP.LoadRptAdjustmentsParams()

        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo

        CmProvider.Value = Params.IdProvider
        CmInsurance.Value = Params.IdInsurance
    End Sub

    Private Function SaveData() As Boolean

        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value

        Params.IdProvider = CmProvider.Value
        Params.IdInsurance = CmInsurance.Value

        ' Choosing "All Insurances" only sets the flag. A specific insurance has its display name
        ' looked up by id and stored for the report.
        If CmInsurance.Value = Main.C_ID_ALLPROVIDERS Then
            Params.isAllInsurances = True
        Else
            Params.InsuranceName = CmInsurance.GetDescriptionById(CmInsurance.Value)
        End If

        Main.RP.SaveRptAdjustmentsParams(Params)
        Return True
    End Function
End Class
