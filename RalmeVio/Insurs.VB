Imports MySql.Data.MySqlClient
Public Class Insurs
    Public IsLoaded As Boolean = False
    Public IsBuffered As Boolean = False
    Private FullDataset As DataSet

    Public Sub New()
        IsLoaded = False
    End Sub

    ''' <summary>
    '''  Find and return all objects
    ''' </summary>
    Public Function GetInsurs(ByVal IsReLoad As Boolean) As arInsurs
        Dim arR As New arInsurs
        Dim rw As DataRow
        Dim dv As DataView
        Dim n As Integer

        dv = DM.GetData("select INSUR.*,INSTYPE.NAME as INSTYPENAME from INSUR,INSTYPE where INSUR.IDINSTYPE=INSTYPE.ID order by CODE")
        For n = 0 To dv.Count - 1
            arR.AddInsur()
            arR.ItemLast.Id = dv(n).Item("ID")
            arR.ItemLast.Code = CType(dv(n).Item("CODE"), String).Trim
            arR.ItemLast.Name = CType(dv(n).Item("NAME"), String).Trim
            arR.ItemLast.IdInsType = dv(n).Item("IDINSTYPE")
            arR.ItemLast.InsType = dv(n).Item("INSTYPENAME")
            arR.ItemLast.BillType = CType(dv(n).Item("BILLTYPE"), String).Trim
            arR.ItemLast.Phone = CType(dv(n).Item("PHONE"), String).Trim
        Next

        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return arR
    End Function

    ''' <summary>
    '''  Find and return DataView
    ''' </summary>
    Public Function GetInsursDataView() As DataView
        Return DM.GetData("select ID,CODE,NAME from INSUR")
    End Function

    Public Function GetInsurs() As arInsurs
        Return GetInsurs(True)
    End Function

    ''' <summary>
    '''  Find and return object by Id
    ''' </summary>
    Public Function GetInsur(ByVal Id As Integer) As arInsurs.drInsur
        Dim rw As DataRow

        Dim arR As New arInsurs.drInsur
        If Id <= 1 Then Return arR

        rw = DM.GetDataRow("select * from INSUR where ID=" + Id.ToString)
        If rw IsNot Nothing Then
            arR.Id = rw.Item("ID")
            arR.Id = rw.Item("ID")
            arR.Code = CType(rw.Item("CODE"), String).Trim
            arR.Name = CType(rw.Item("NAME"), String).Trim
            arR.IdInsType = rw.Item("IDINSTYPE")
            arR.BillType = CType(rw.Item("BILLTYPE"), String).Trim
            arR.Phone = CType(rw.Item("PHONE"), String).Trim
        End If
        Return arR
    End Function
End Class
