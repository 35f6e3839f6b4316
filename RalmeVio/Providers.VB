Imports MySql.Data.MySqlClient
Public Class Providers

    Public IsLoaded As Boolean = False
    Public IsBuffered As Boolean = False
    Private FullDataset As DataSet

    Public Sub New()
        IsLoaded = False
    End Sub

End Class
