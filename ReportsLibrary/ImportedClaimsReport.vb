Imports MySql.Data.MySqlClient

''' <summary>
''' Lists the claims an import has just loaded, with the status of each, from the rows the import
''' hands over.
''' </summary>
Partial Public Class ImportedClaimsReport
    Inherits ReportBase

    Dim oConn As MySqlConnection
    Dim dvData As DataView

    Public Sub New(ByVal oConn As MySqlConnection, ByVal RepName As String, ByVal Header1 As String, ByVal Header2 As String, ByVal dvData As DataView)
        MyBase.New(RepName, Header1, Header2)
        Me.oConn = oConn
        Me.dvData = dvData
        InitializeComponent()
    End Sub

    Private Sub ImportedClaimsReport_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource
        Me.DataSource = dvData
    End Sub

End Class
