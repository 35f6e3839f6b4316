''' <summary>
''' Two classes that give the UB code and UB revenue tables the same set of operations. Each can
''' return a grid-ready view, load all rows into a collection, fetch one row by ID, delete by ID,
''' and save. Reads go through DM's query helpers. Saves build a parameterized MySQL command on DM's
''' connection. An Id of 0 marks a record that has never been stored, so saving it assigns an Id
''' from Main.PK and inserts the row. Any other Id updates the matching row.
''' </summary>
Public Class UBCodes
    Public Function GetNewUBCode() As RalmeVio.arUbCodes.drUBCode
        ' The Id of 0 is what makes SaveUbCode treat this record as new and insert it.
        Return New arUbCodes.drUBCode(0, "", "", 0, 0, 0, 0, 0, 0, 0, "")
    End Function

    Public Function GetDataView() As DataView
        Dim DV As DataView
        ' The CODE column shown here is the trimmed short-cut joined to the trimmed code, so "A "
        ' and " 100" appear as "A100".
        DV = DM.GetData("select ID ,CONCAT(TRIM(SCUT),TRIM(CODE)) AS CODE ,FEE ,UNITS, IDQUALIFIER, IDMODIFIER1, IDMODIFIER2, IDMODIFIER3 from UBCODES order by CODE")
        ' Turning off AllowNew stops a bound grid from adding rows, so new entries must go through
        ' SaveUbCode.
        DV.AllowNew = False
        Return DV
    End Function
    Public Function GetUBCodes(ByVal IsReLoad As Boolean) As arUbCodes
        Dim UBCodes As New arUbCodes
        Dim dv As DataView
        dv = DM.GetData("select * from UBCODES order by CODE")
        Dim i As Integer
        For i = 0 To dv.Count - 1
            ' CODE and SCUT are trimmed and NAME is kept as stored, and the rows are added in CODE
            ' order.
            UBCodes.AddUBCode(dv(i).Item("ID"), CType(dv(i).Item("CODE"), String).Trim, CType(dv(i).Item("SCUT"), String).Trim, _
                              dv(i).Item("FEE"), dv(i).Item("UNITS"), _
                              dv(i).Item("IDQUALIFIER"), dv(i).Item("IDMODIFIER1"), dv(i).Item("IDMODIFIER2"), dv(i).Item("IDMODIFIER3"), dv(i).Item("IDUBREV"),
                              CType(dv(i).Item("NAME"), String))
        Next
        ' The view's table is emptied and disposed once every row has gone to AddUBCode, so the
        ' returned collection is what the caller keeps.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return UBCodes
    End Function
    Public Function GetUBCodes() As arUbCodes
        ' The overload without arguments passes True.
        Return GetUBCodes(True)
    End Function
    Public Function GetUBCode(ByVal Id As Integer) As arUbCodes.drUBCode
        Dim dr As DataRow
        ' The Id is written into the SQL as its integer text.
        dr = DM.GetDataRow("select * from UBCODES where ID=" & Id.ToString)
        Dim Result As New arUbCodes.drUBCode
        ' When no row matches, the result is returned exactly as the parameterless constructor
        ' left it.
        If Not dr Is Nothing Then
            Result.Id = dr.Item("ID")
            Result.Code = CType(dr.Item("CODE"), String)
            Result.SCut = CType(dr.Item("SCUT"), String)
            ' CDec and CInt throw if the column holds DBNull.
            Result.Fee = CDec(dr.Item("FEE"))
            Result.Units = CDec(dr.Item("UNITS"))
            Result.IdQualifier = CInt(dr.Item("IDQUALIFIER"))
            Result.IdModifier1 = CInt(dr.Item("IDMODIFIER1"))
            Result.IdModifier2 = CInt(dr.Item("IDMODIFIER2"))
            Result.IdModifier3 = CInt(dr.Item("IDMODIFIER3"))
            Result.IdUBRev = CInt(dr.Item("IDUBREV"))
            Result.Description = CType(dr.Item("NAME"), String)
        End If
        Return Result
    End Function
    Public Function DeleteRow(ByVal UbCode As arUbCodes.drUBCode) As Boolean
        ' Only a stored record (Id not 0) is deleted, and True comes back without checking how
        ' many rows were removed. With Id 0 nothing runs and the function ends with Boolean's
        ' default False.
        If UbCode.Id <> 0 Then
            Dim E = "delete from UBCODES where ID=" & UbCode.Id.ToString
            Main.DM.Execute(E)
            Return True
        End If
    End Function
    Public Function SaveUbCode(ByVal UbCode As arUbCodes.drUBCode) As Boolean
        Dim SQL As String
        Dim cm As MySql.Data.MySqlClient.MySqlCommand
        If UbCode.Id = 0 Then
            ' The new key is taken from Main.PK before the insert, so the same Id goes into the
            ' @ID parameter.
            UbCode.Id = Main.PK.GetNewId
            SQL = "insert into UBCODES (ID,CODE,SCUT,FEE,UNITS,IDQUALIFIER,IDMODIFIER1,IDMODIFIER2,IDMODIFIER3,IDUBREV,NAME) " & _
                  "values (@ID,@CODE,@SCUT,@FEE,@UNITS,@IDQUALIFIER,@IDMODIFIER1,@IDMODIFIER2,@IDMODIFIER3,@IDUBREV,@NAME)"
            cm = New MySql.Data.MySqlClient.MySqlCommand(SQL, DM.GetConnection)
            cm.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.Id
            cm.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbCode.Code
            cm.Parameters.Add("@SCUT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbCode.SCut
            cm.Parameters.Add("@FEE", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = UbCode.Fee
            cm.Parameters.Add("@UNITS", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = UbCode.Units
            cm.Parameters.Add("@IDQUALIFIER", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdQualifier
            cm.Parameters.Add("@IDMODIFIER1", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdModifier1
            cm.Parameters.Add("@IDMODIFIER2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdModifier2
            cm.Parameters.Add("@IDMODIFIER3", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdModifier3
            cm.Parameters.Add("@IDUBREV", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdUBRev
            cm.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbCode.Description

            Try
                cm.ExecuteNonQuery()
            Catch ex As Exception
                ' On failure the user sees the exception and the SQL text, and False is returned
                ' so the caller knows the row was not stored.
                MsgBox(CS_SAVINGERROR & Chr(13) & ex.ToString & Chr(13) & "Command: " & SQL)
                Return False
            End Try
            cm.Dispose()
            cm = Nothing
        Else
            ' The parameters are bound by name, so adding @ID last does not matter even though it
            ' appears last in the statement.
            SQL = "update UBCODES set CODE=@CODE,SCUT=@SCUT,FEE=@FEE,UNITS=@UNITS,IDQUALIFIER=@IDQUALIFIER, " & _
            "IDMODIFIER1=@IDMODIFIER1, IDMODIFIER2=@IDMODIFIER2, IDMODIFIER3=@IDMODIFIER3, IDUBREV = @IDUBREV, NAME=@NAME where ID=@ID"
            cm = New MySql.Data.MySqlClient.MySqlCommand(SQL, DM.GetConnection)
            cm.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbCode.Code
            cm.Parameters.Add("@SCUT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbCode.SCut
            cm.Parameters.Add("@FEE", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = UbCode.Fee
            cm.Parameters.Add("@UNITS", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = UbCode.Units
            cm.Parameters.Add("@IDQUALIFIER", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdQualifier
            cm.Parameters.Add("@IDMODIFIER1", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdModifier1
            cm.Parameters.Add("@IDMODIFIER2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdModifier2
            cm.Parameters.Add("@IDMODIFIER3", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdModifier3
            cm.Parameters.Add("@IDUBREV", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.IdUBRev
            cm.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbCode.Description
            cm.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbCode.Id
            Try
                cm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(CS_SAVINGERROR & Chr(13) & ex.ToString & Chr(13) & "Command: " & SQL)
                Return False
            End Try
            cm.Dispose()
            cm = Nothing
        End If
        Return True
    End Function

End Class
''' <summary>
''' UB revenue rows, handled the same way as UBCodes but with a boolean ISDAYS column and no fee
''' data.
''' </summary>
Public Class UBRevs
    Public Function GetNewUBRev() As arUbRevs.drUBRev
        ' Starts with Id 0 (new) and IsDays False.
        Return New arUbRevs.drUBRev(0, "", "", "", False)
    End Function
    Public Function GetUBRevs(ByVal IsReLoad As Boolean) As arUbRevs
        Dim UBRevs As New arUbRevs
        Dim dv As DataView
        ' Sorted by CODE and then NAME, with all three text columns trimmed before they are
        ' stored.
        dv = DM.GetData("select * from UBREVS order by CODE, NAME")
        Dim i As Integer
        For i = 0 To dv.Count - 1
            UBRevs.AddUBRev(dv(i).Item("ID"), CType(dv(i).Item("CODE"), String).Trim, CType(dv(i).Item("SCUT"), String).Trim, CType(dv(i).Item("NAME"), String).Trim, dv(i).Item("ISDAYS"))
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return UBRevs
    End Function
    Public Function GetUBRev(ByVal Id As Integer) As arUbRevs.drUBRev
        Dim dr As DataRow
        dr = DM.GetDataRow("select * from UBREVS where ID=" & Id.ToString)
        Dim Result As New arUbRevs.drUBRev
        If Not dr Is Nothing Then
            Result.Id = dr.Item("ID")
            Result.Code = CType(dr.Item("CODE"), String)
            Result.Name = CType(dr.Item("NAME"), String)
            Result.SCut = CType(dr.Item("SCUT"), String)
            ' ISDAYS is assigned from the raw column object and converted by Visual Basic's
            ' implicit conversion rules.
            Result.IsDays = dr.Item("ISDAYS")
        End If
        Return Result
    End Function
    Public Function GetDataView() As DataView
        Dim DV As DataView
        ' The grid view has no SCUT column, unlike the UB codes view.
        DV = DM.GetData("select ID,CODE,NAME,ISDAYS from UBREVS order by CODE, NAME")
        DV.AllowNew = False
        Return DV
    End Function
    Public Function GetUBRevs() As arUbRevs
        Return GetUBRevs(True)
    End Function
    Public Function DeleteRow(ByVal UbRev As arUbRevs.drUBRev) As Boolean
        If UbRev.Id <> 0 Then
            Dim E = "delete from UBREVS where ID=" & UbRev.Id.ToString
            Main.DM.Execute(E)
            Return True
        End If
    End Function
    Public Function SaveRow(ByVal UbRev As arUbRevs.drUBRev) As Boolean
        Dim cm As MySql.Data.MySqlClient.MySqlCommand
        Dim SQL As String
        If UbRev.Id = 0 Then
            ' The new key is assigned before the insert command is built, so the insert uses that
            ' Id.
            UbRev.Id = Main.PK.GetNewId
            SQL = "insert into UBREVS (ID,CODE,SCUT,NAME,ISDAYS) " & _
                  "values (@ID,@CODE,@SCUT,@NAME,@ISDAYS)"
            cm = New MySql.Data.MySqlClient.MySqlCommand(SQL, DM.GetConnection)
            cm.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbRev.Id
            cm.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbRev.Code
            cm.Parameters.Add("@SCUT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbRev.SCut
            cm.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbRev.Name
            ' ISDAYS is sent as a MySQL BIT taken from the Boolean field.
            cm.Parameters.Add("@ISDAYS", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = UbRev.IsDays
            Try
                cm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(CS_SAVINGERROR & Chr(13) & ex.ToString & Chr(13) & "Command: " & SQL)
                Return False
            End Try
            cm.Dispose()
            cm = Nothing
        Else
            ' An update changes every editable column of the row whose ID matches, and affects no
            ' rows when that ID is absent.
            SQL = "update UBREVS set CODE=@CODE,SCUT=@SCUT,NAME=@NAME, ISDAYS=@ISDAYS where ID=@ID"
            cm = New MySql.Data.MySqlClient.MySqlCommand(SQL, DM.GetConnection)
            cm.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbRev.Code
            cm.Parameters.Add("@SCUT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbRev.SCut
            cm.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = UbRev.Name
            cm.Parameters.Add("@ISDAYS", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = UbRev.IsDays
            cm.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = UbRev.Id
            Try
                cm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(CS_SAVINGERROR & Chr(13) & ex.ToString & Chr(13) & "Command: " & SQL)
                Return False
            End Try
            cm.Dispose()
            cm = Nothing
        End If
        Return True
    End Function
End Class
