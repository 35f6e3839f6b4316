''' <summary>
''' Builds a report whose second constructor, after InitializeComponent, sets TxReportName,
''' TxHeaderLine1 and TxHeaderLine2 from its three string arguments.
''' </summary>
Public Class ReportBase

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New _
        (ByVal RepName As String, ByVal Header1 As String, ByVal Header2 As String)
        InitializeComponent()
        Me.TxReportName.Value = RepName
        Me.TxHeaderLine1.Value = Header1
        Me.TxHeaderLine2.Value = Header2
    End Sub

End Class
