' Stand-in for the Telerik Reporting engine (Telerik.Reporting.dll): the Report class, with only the
' members the project's reports use. Written from the project's callers. Processing a report (see
' Processing.vb) raises NeedDataSource, binds the data source rows and evaluates the items.
Imports Telerik.Reporting.Drawing

Namespace Telerik.Reporting

    Public Class Report
        Inherits ReportItemBase
        Implements System.ComponentModel.ISupportInitialize

        Public Property DataSource As Object
        Public Property DocumentName As String = ""
        Public Property Width As Unit
        Public Property UnitOfMeasure As UnitType = UnitType.Inch
        Public ReadOnly Property Groups As New ItemList(Of Group)
        Public ReadOnly Property ReportParameters As New ReportParameterCollection
        Public ReadOnly Property StyleSheet As New ItemList(Of StyleRule)
        Public ReadOnly Property PageSettings As New PageSettings

        ''' <summary>Raised when the report is processed while it has no DataSource yet.</summary>
        Public Event NeedDataSource As EventHandler

        Friend Sub RaiseNeedDataSource()
            RaiseEvent NeedDataSource(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
