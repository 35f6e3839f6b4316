Imports MySql.Data.MySqlClient
Public Class Procs
    Public IsLoaded As Boolean = False
    Public IsBuffered As Boolean = True

    Public Sub New()
        IsLoaded = False
    End Sub

    ''' <summary>
    '''  Return new object with null values
    ''' </summary>
    Public Function GetNewProc() As arProcs.drProc
        Return New arProcs.drProc
    End Function

    ''' <summary>
    '''  Return dataset for given Id
    ''' </summary>
    Public Function GetRowById(ByVal CurId As Integer) As DataRow
        Dim rw As DataRow
        Dim dad As New MySqlDataAdapter
        Dim com As New MySqlCommand("select * from PROCCODE where ID=" + Trim(CurId.ToString), DM.GetConnection)
        Dim dsRes As DataSet
        dad.SelectCommand = com
        dsRes = New DataSet
        dad.Fill(dsRes)
        If dsRes.Tables.Item(0).Rows.Count = 0 Then
            rw = Nothing
        Else
            rw = dsRes.Tables.Item(0).Rows.Item(0)
        End If
        Return rw
    End Function

    ''' <summary>
    '''  Return CODE by given Id
    ''' </summary>
    Public Function GetCodeById(ByVal CurId As Integer) As String
        If CurId = 0 Then Return ""
        Dim rw = GetRowById(CurId)
        If rw Is Nothing Then Return ""
        Return rw.Item("CODE")
    End Function

    ''' <summary>
    '''  Return NAME by given Id
    ''' </summary>
    Public Function GetNameById(ByVal CurId As Integer) As String
        If CurId = 0 Then Return ""
        Dim rw = GetRowById(CurId)
        If rw Is Nothing Then Return ""
        Return rw.Item("NAME")
    End Function

    Public Function GetProcs(ByVal IsReLoad As Boolean) As arProcs
        Dim arR As New arProcs
        Dim rw As DataRow
        Dim dv As DataView

        dv = DM.GetData("select * from PROCCODE order by CODE")
        For Each rw In dv.Table.Rows
            arR.AddProc(rw)
        Next

        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return arR
    End Function

    Public Function GetProcs() As arProcs
        Return GetProcs(True)
    End Function

    ''' <summary>
    '''  Find and return DataView
    ''' </summary>
    Public Function GetProcsDataView() As DataView
        Return DM.GetData("select * from PROCCODE")
    End Function

    Public Function GetProc(ByVal Id As Integer) As arProcs.drProc
        Dim rw As DataRow
        rw = DM.GetDataRow("select * from PROCCODE where ID=" + Id.ToString)
        Dim arR As New arProcs.drProc
        If rw IsNot Nothing Then
            arR.Id = rw.Item("ID")
            arR.Code = CType(rw.Item("CODE"), String).Trim
            arR.Name = CType(rw.Item("NAME"), String).Trim
        End If
        Return arR
    End Function

    Public Function DeleteProc(ByVal Proc As arProcs.drProc) As Boolean
        If Proc.Id <> CommonConst.EmptyNewId Then
            DM.Execute("delete from PROCCODE where ID=" + Proc.Id.ToString)
        End If
    End Function


    Public Function SaveProc(ByVal Proc As arProcs.drProc) As Boolean
        Dim com As SQL
        If Proc.Id = CommonConst.EmptyNewId Then
            Proc.Id = PK.GetNewId
            com = New SQL("insert into PROCCODE (ID,CODE,NAME) values (@ID,@CODE,@NAME)")
            com.AddInteger("@ID", Proc.Id)
            com.AddString("@CODE", Proc.Code)
            com.AddString("@NAME", Proc.Name)
            com.Execute()
        Else
            com = New SQL("update PROCCODE set CODE=@CODE,NAME=@NAME where ID=@ID")
            com.AddString("@CODE", Proc.Code)
            com.AddString("@NAME", Proc.Name)
            com.AddInteger("@ID", Proc.Id)
            com.Execute()
        End If
        Return True
    End Function

    Public Function DeleteRowById(ByVal nCurId As Integer) As Boolean
        Dim com As MySqlCommand
        com = New MySqlCommand("delete from PROCCODE where ID=" + Trim(nCurId.ToString), DM.GetConnection)
        com.ExecuteNonQuery()
        Return True
    End Function

End Class
