''' <summary>
''' Edits a label-report parameter object owned by the caller. SetParameters stores it and loads the
''' type, border and center-line choices into the controls, and the OK handler writes the controls
''' back into that same object. The type radio handlers enable or disable the GRN and provider
''' options, and the provider checkbox enables the provider list, so the chosen data type decides
''' which extra filters can be set.
''' </summary>
Public Class FrRptLabels
    Private params As Reports.RptLabelsParams
    
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        ' When this changes the checked state, it fires RbInsurance_CheckedChanged, which disables
        ' the GRN and provider checkboxes.
        RbInsurance.Checked = true
        CmProvider.ReloadData()
        ' Stays on all providers until Providers is checked.
        CmProvider.Value = Main.C_ID_ALLPROVIDERS
        CmProvider.Enabled = False
    End Sub

    Private Sub FormShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Main.WaitDelete()
        Cursor = Cursors.Default
        BtOK.Focus()
    End Sub

    Public Sub SetParameters(ByRef params As Reports.RptLabelsParams)
        ' The OK handler writes into this stored object, so this must be called before OK. Only
        ' type, border and center line are restored.
        Me.params = params
        If params.Type = Reports.LabelsDataType.Insurance Then
            RbInsurance.Checked = true
            RbPatients.Checked = false
        Else
            RbInsurance.Checked = false
            RbPatients.Checked = true
        End If
        ChPrintBorder.Checked = params.PrintBorder
        ChPrintCenterLine.Checked = params.PrintCenterLine
        ' In dev mode these two checkboxes are made visible; otherwise their visibility is left as
        ' designed.
        If Main.IsDev Then
            ChPrintBorder.Visible = True
            ChPrintCenterLine.Visible = True
        End If
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        If RbInsurance.Checked Then
            params.Type = Reports.LabelsDataType.Insurance
        Else
            params.Type = Reports.LabelsDataType.Patients
        End If
        params.PrintBorder = ChPrintBorder.Checked
        params.PrintCenterLine = ChPrintCenterLine.Checked
        params.IsPrintGrn = ChPrintGrn.Checked
        ' If neither label radio is checked, LabelsType keeps the value the object already held.
        If RbAvery5162.Checked Then
            params.LabelsType = Reports.LabelsType.Avery5162
        Else if RbAvery5351.Checked Then
            params.LabelsType = Reports.LabelsType.Avery5351
        End If
        ' This is read even when the box is disabled for insurance labels, so a tick left from
        ' patient mode is still saved.
        params.IsUseProvider = ChProviders.Checked
        ' Stored even when the provider filter is off; IsUseProvider says whether it applies.
        params.IdProvider = CmProvider.Value
    End Sub

    Private Sub RbPatients_CheckedChanged(sender As Object, e As EventArgs) Handles RbPatients.CheckedChanged
        ChPrintGrn.Enabled = True
        ChProviders.Enabled = True
    End Sub
    ''' <summary>
    ''' This runs on both check and uncheck, and it ignores the new state.
    ''' </summary>
    Private Sub RbInsurance_CheckedChanged(sender As Object, e As EventArgs) Handles RbInsurance.CheckedChanged
        ChPrintGrn.Enabled = False
        ChProviders.Enabled = False
    End Sub

    Private Sub ChProviders_CheckedChanged(sender As Object, e As EventArgs) Handles ChProviders.CheckedChanged
        If ChProviders.Checked Then
            CmProvider.Enabled  = True
        Else
            CmProvider.Enabled = False
        End If
    End Sub
End Class
