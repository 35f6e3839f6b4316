''' <summary>
''' Dialog that sets up the aging claims report. The constructor loads the last saved parameters
''' into the controls and attaches the provider list. On OK, it validates the form, copies the
''' control values back into the same Params object, saves it through Main.RP, and hands it to
''' RptAging to run. The check box and radio handlers call SetControls so that the date and
''' insurance inputs are enabled only when they apply.
''' </summary>
Public Class FrRptAging

    ''' <summary>
    ''' One instance is filled by LoadData, extended by GridInit and overwritten by SaveData. Any
    ''' field that SaveData does not set, such as Providers, reaches RptAging unchanged.
    ''' </summary>
    Dim Params As RptAging.RptParams


#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        FormNew()
    End Sub

#End Region

#Region "       FORM "

    Private Sub FormNew()

        Cursor = Cursors.WaitCursor
        SuspendLayout()
        Text = "Aging Claims Report Setup"

        ' These placeholder dates are replaced by the saved DOSFROM and DOSTO when LoadData runs.
        TxFrom.Value = #12/30/1899#
        TxTo.Value = #12/30/1899#
        CmInsurance.AllowEmptyValue = False
        CmInsurance.AllProvidersString = "All Insurances"
        CmInsurance.ReloadData()

        CmProvider.ReloadData()
        CmProvider.AllowEmptyValue = False

        ' LoadData always returns True, so GridInit always runs.
        If LoadData() Then GridInit()
        SetControls()

        Main.WaitDelete()
        ResumeLayout(False)
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Left += Main.GetRandPos()
        Top += Main.GetRandPos()
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Cursor = Cursors.Default
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        DialogResult = DialogResult.Cancel
        Close()
    End Sub
       
    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        Dim myAgingReport As RptAging
        ' If validation fails, the form stays open with focus on the provider combo. The form
        ' closes only after a successful save and report run, and DialogResult is left unset in
        ' that case.
        If CheckData() Then
            Cursor = Cursors.WaitCursor
            If SaveData() Then
                myAgingReport = New RptAging(Params)
                myAgingReport.RunReport()

                Cursor = Cursors.Default
                Close()
            End If
        End If
    End Sub

    Private Function LoadData() As Boolean

        Params = Main.RP.LoadRptAgingParams
        RbGroupByInsurance.Checked = Params.IsGroupByInsurance
        ChIsDOS.Checked = Params.IsDOS
        TxFrom.Value = Params.DOSFROM
        TxTo.Value = Params.DOSTO
        CmProvider.Value = Params.IdProvider

        ' When grouping by insurance, only the group radio is checked. Otherwise the
        ' single-insurance radio is checked and its saved id is restored.
        If (Not Params.IsGroupByInsurance) Then
            RbIsInsurance.Checked = True
            CmInsurance.Value = Params.IdInsur
        End If

        LoadData = True
    End Function

    '
    ' init vars for grid
    '
    Protected Sub GridInit()

        ' Storing the provider list on Params lets RptAging receive it with the other settings.
        Params.Providers = Main.DM.GetProviders(arProviders.SortFields.CODE)

        Dim myTmpTable As arProviders = Params.Providers

    End Sub

    Private Function CheckData() As Boolean
        ' A provider value of 0 is rejected. No message is shown.
        If CmProvider.Value = 0 Then
            CmProvider.Focus()
            CheckData = False
        Else
            CheckData = True
        End If
    End Function

    Private Sub SetControls()
        TxFrom.Enabled = ChIsDOS.Checked
        TxTo.Enabled = ChIsDOS.Checked
        LbFrom.Enabled = ChIsDOS.Checked
        LbTo.Enabled = ChIsDOS.Checked
        CmInsurance.Enabled = RbIsInsurance.Checked
        TxFrom.Focus()
    End Sub

    Private Function SaveData() As Boolean
        Params.IsDOS = ChIsDOS.Checked
        Params.DOSFROM = TxFrom.Value
        Params.DOSTO = TxTo.Value

        ' IdInsur becomes 0 when grouping by insurance or when the "All Insurances" entry
        ' (Main.C_ID_ALLPROVIDERS) is chosen.
        If RbIsInsurance.Checked AndAlso CmInsurance.Value <> Main.C_ID_ALLPROVIDERS Then
            Params.IdInsur = CmInsurance.Value
        Else
            Params.IdInsur = 0
        End If


        ' IdProvider keeps the sentinel value, and IsAllProviders records whether it was chosen.
        Params.IsAllProviders = (CmProvider.Value = Main.C_ID_ALLPROVIDERS)
        Params.IdProvider = CmProvider.Value
        Params.IsGroupByInsurance = RbGroupByInsurance.Checked

        Main.RP.SaveRptAgingParams(Params)
        SaveData = True
    End Function

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed

    End Sub
#End Region

    
    Private Sub ChIsDOS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsDOS.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' A single radio toggle raises this event for both buttons. Calling SetControls twice gives
    ''' the same result.
    ''' </summary>
    Private Sub RbIsInsurance_RbGroupByInsurance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbIsInsurance.CheckedChanged, RbGroupByInsurance.CheckedChanged
        SetControls()
    End Sub
End Class
