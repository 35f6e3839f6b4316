''' <summary>
''' Prints one patient note as typed on the patient's notes tab: the practice name, the patient's
''' name, PAN and date of birth, then the note text, which grows over as many lines as it needs.
''' The report has no data source, so its detail section prints once.
''' </summary>
Partial Public Class RptPatientNotes
    Inherits Telerik.Reporting.Report

    Public Sub New(ByVal Note As String, ByVal Pan As String, ByVal PatName As String, ByVal Dob As Date)
        InitializeComponent()
        TxCompany.Value = Main.SI.Company
        TxPatName.Value = PatName
        TxPan.Value = Pan
        TxDob.Value = Dob.ToString("MM/dd/yyyy")
        TxNote.Multiline = True
        TxNote.CanGrow = True
        TxNote.Value = Note
        ' The print date is fixed when the report is constructed, not when it renders.
        TxPrintDate.Value = Today.ToString("MM/dd/yyyy")
    End Sub
End Class
