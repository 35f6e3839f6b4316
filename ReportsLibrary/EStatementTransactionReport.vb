''' <summary>
''' Subreport of EStatementReport: the service lines of one claim. EStatementReport fills its
''' DataSource for each claim row (SubRepTransactions_ItemDataBinding).
''' </summary>
Partial Public Class EStatementTransactionReport
    Inherits Telerik.Reporting.Report

    Public Sub New()
        ' Required for telerik report designer support
        InitializeComponent()
    End Sub

End Class
