''' <summary>
''' Subreport of EStatementReport: the payments and adjustments of one claim, summed by type, and
''' the claim's balance. EStatementReport fills its DataSource and its CLAIMTOTAL parameter for each
''' claim row (SubRepPaynadj_ItemDataBinding).
''' </summary>
Partial Public Class EStatementPaynAdjReport
    Inherits Telerik.Reporting.Report

    Public Sub New()
        ' Required for telerik report designer support
        InitializeComponent()
    End Sub

End Class
