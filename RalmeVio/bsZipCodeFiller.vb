' Fills an empty ZIPCODES table from ZIPCODES.XML, which it reads through RM.GetFileAsStream. Two
' checks must both pass: no row may have an ID above 1, and the total count must be zero. Rows are
' sent as multi-row parameterized INSERTs of up to 500 rows, with consecutive IDs starting at
' PK.GetNewId(), and P_KEY is then set past the last ID used. The function returns False on every
' path.
Imports System.IO
Imports System.Data.OleDb
<System.ComponentModel.DesignerCategory("code")>
Public Class bsZipCodeFiller
    Public Shared Function SaveDefaultData(lo As Object) As Boolean
        Dim HasData As Boolean
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        dr = New MySql.Data.MySqlClient.MySqlCommand("select ID from ZIPCODES where ID>1", Main.DM.GetConnection).ExecuteReader
        ' HasData is True only when no row has an ID greater than 1, and any row found here skips
        ' the load.
        If dr.HasRows Then
            HasData = False
        Else
            HasData = True
        End If
        dr.Close()

        If HasData = True Then
            dr = New MySql.Data.MySqlClient.MySqlCommand("SELECT COUNT(*) FROM ZIPCODES", Main.DM.GetConnection).ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Dim l = dr.GetValue(0)
                Dim num As Integer
                If TypeOf l Is Integer Then
                    num = l
                ElseIf TypeOf l Is Long Then
                    num = l
                ElseIf TypeOf l Is Decimal Then
                    num = CType(l, Decimal)
                Else
                    dr.Close()
                    Return False
                End If
                If num > 0 Then
                    dr.Close()
                    Return False
                End If
            Else
                dr.Close()
                Return False
            End If
            dr.Close()
            Dim ds As New DataSet
            Dim zipStream As Stream
            zipStream = RM.GetFileAsStream("ZIPCODES.XML")
            ds.ReadXml(zipStream)
            zipStream.Close()
            Dim mysql_insert As String = "INSERT INTO ZIPCODES (ID, ZIPCODE, CITY, STATE, LRU) VALUES "
            Dim query As String = ""
            Dim RowCount As Integer = 0
            Dim id As Integer = PK.GetNewId()
            Dim values As New List(Of Object)
            query = mysql_insert
            Dim i, I_End As Integer
            Dim dtr As DataRow
            I_End = ds.Tables(0).Rows.Count - 1
            For i = 0 To I_End
                dtr = ds.Tables(0).Rows(i)
                ' Each row takes five consecutive parameter numbers, so the third row of a batch
                ' (RowCount 2) gets @p10 to @p14.
                query += String.Format("(@p{0},@p{1},@p{2},@p{3},@p{4}),", RowCount * 5, RowCount * 5 + 1, RowCount * 5 + 2, RowCount * 5 + 3, RowCount * 5 + 4)
                values.AddRange(New Object() {id, dtr.Item("ZIPCODE"), dtr.Item("CITY"), dtr.Item("STATE"), dtr.Item("LRU")})
                id += 1
                RowCount += 1
                ' A batch is sent at 500 rows or at the last row, so 1234 rows go out as 500, 500
                ' and 234.
                If RowCount = 500 Or i = ds.Tables(0).Rows.Count - 1 Then
                    ' Drops the trailing comma left after the last values group.
                    query = query.Remove(query.Length - 1)

                    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(query, Main.DM.GetConnection)
                    For p As Integer = 0 To values.Count - 1
                        cmd.Parameters.AddWithValue("@p" & p.ToString(), values(p))
                    Next
                    ' A failed batch is shown in a message box and the loop goes on, so later
                    ' batches still run.
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    query = mysql_insert
                    values.Clear()
                    RowCount = 0
                End If
                ' lo, when given, is cast to FrReindex and passed the current and last row index.
                If lo IsNot Nothing Then
                    CType(lo, FrReindex).ProgBarRefresh(i, ds.Tables(0).Rows.Count - 1)
                End If
            Next
            ' id is now the first unused ID; e.g. a start of 100 with 3 rows leaves 103.
            Main.DM.Execute("UPDATE P_KEY SET P_KEY=" + id.ToString)
        End If
        Return False
    End Function

    Private Class ZipData
        Public cZipCode As String
        Public cCity As String
        Public cState As String
    End Class
End Class
