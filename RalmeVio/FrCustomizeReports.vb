''' <summary>
''' Lets the user choose which of five report groups are enabled, reading and writing boolean flags
''' in a Hashtable that the caller passes in. The constructor that takes the table sets the
''' checkboxes from it. Save requires at least one box to be checked, writes all five flags back
''' into that same table, and closes the form. Cancel closes it and leaves the table unchanged.
''' </summary>
Public Class FrCustomizeReports

    Private ReportsRights As Hashtable

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByRef Rights As Hashtable)
        ReportsRights = Rights
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        ' A key that is missing from the table yields Nothing, which CBool turns into False, so
        ' that box starts unchecked.
        ChRptClaim.Checked = CBool(ReportsRights("ENRPTCLAIM"))
        ChRptList.Checked = CBool(ReportsRights("ENRPTLIST"))
        ChRptFinancial.Checked = CBool(ReportsRights("ENRPTFINANCIAL"))
        ChRptPatients.Checked = CBool(ReportsRights("ENRPTPATIENT"))
        ChRptSch.Checked = CBool(ReportsRights("ENRPTSCH"))
    End Sub


    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        If Not (ChRptClaim.Checked Or ChRptFinancial.Checked Or ChRptList.Checked Or ChRptPatients.Checked Or ChRptSch.Checked) Then
            MsgBox("You must select at least one report group", MsgBoxStyle.Information, "Select Report")
        Else
            ReportsRights("ENRPTCLAIM") = (ChRptClaim.Checked)
            ReportsRights("ENRPTLIST") = (ChRptList.Checked)
            ReportsRights("ENRPTFINANCIAL") = (ChRptFinancial.Checked)
            ReportsRights("ENRPTPATIENT") = (ChRptPatients.Checked)
            ReportsRights("ENRPTSCH") = (ChRptSch.Checked)
            Close()
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Close()
    End Sub

End Class
