''' <summary>
''' Not derived from bsDbfDataset. GetRowsCount and GetDataView use the literal MEDICARE rather than
''' TableName.
''' </summary>
Public Class bsDbfDatasetMedicare
    Implements IDisposable
    Public TableName As String = "MEDICARE"
    Public Id As Integer

    Public Sub New()
        Clear()
    End Sub
    Public Sub Clear()
        Id = 0
    End Sub

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        ' Take yourself off the Finalization queue 
        ' to prevent finalization code for this object 
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The class holds no resources, so there is nothing to release.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' If you implementing dispose pattern in derived class make 
        ' shure you call base class' Dispose(disposing) from derived
        ' class' Dispose(). 
    End Sub

    Public Function DeleteRowById(ByVal CurId As Integer) As Boolean
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("delete from " + TableName + " where ID=" + Trim(CurId.ToString), DM.GetConnection)
        cmd.ExecuteNonQuery()
        Return True
    End Function
    Public Function GetRowsCount() As Integer
        Return DM.GetDataCount("select count(ID) from MEDICARE")
    End Function
    ''' <summary>
    ''' Sorted by CODE, unlike bsDbfDataset.GetDataView.
    ''' </summary>
    Public Function GetDataView() As DataView
        Return DM.GetData("select * from MEDICARE order by CODE")
    End Function
    Public Function GetRowById(ByVal CurId As Integer) As DataRow
        Return Nothing
    End Function
End Class
