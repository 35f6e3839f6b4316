' Manages the INSIDTPS lookup table directly in the MySQL database, with no in-memory copy: every
' read runs a new query. SaveDefaultData seeds a fixed set of id, code and name rows through
' AddRecord. AddRecord skips any code that GetIdByCode already finds, so seeding can be repeated
' without duplicating codes. SaveRowById routes new rows to AddRecord and existing ones to
' UpdateRecord.
Imports MySql.Data.MySqlClient

Public Class InsIdTypes
    Public IsLoaded As Boolean = False
    Public Sub New()
        IsLoaded = False
    End Sub
    Public Sub SaveDefaultData()
        Me.AddRecord(2, "1G", "Provider UPIN")
        Me.AddRecord(3, "0B", "State License")
        Me.AddRecord(5, "1A", "Blue Cross")
        Me.AddRecord(6, "1B", "Blue Shield")
        Me.AddRecord(7, "1C", "Medicare")
        Me.AddRecord(8, "MC", "Medicaid")
        Me.AddRecord(9, "1H", "CHAMPUS")
        Me.AddRecord(14, "G2", "Commercial")
        Me.AddRecord(18, "G5", "Commercial-G5")
        Me.AddRecord(21, "OF", "BCBSFEP")
        Me.AddRecord(22, "LU", "Location Number")
    End Sub
    Private Sub AddRecord(ByVal Id As Integer, ByVal Code As String, ByVal Name As String)
        ' The existence check goes through the shared Main.DM.InsIdTPS instance. Trimmed,
        ' case-insensitive code matching means "mc" would also block "MC".
        If Main.DM.InsIdTPS.GetIdByCode(Code.Trim()) > 0 Then
            Return
        End If
        Dim sq As New SQL("insert into INSIDTPS (ID,CODE,NAME) values (@ID,@CODE,@NAME)")
        sq.AddInteger("@ID", Id)
        sq.AddString("@CODE", Code)
        sq.AddString("@NAME", Name)
        sq.Execute()
    End Sub
    Private Sub UpdateRecord(ByVal Id As Integer, ByVal Code As String, ByVal Name As String)
        Dim sq As New SQL("update INSIDTPS set CODE=@CODE,NAME=@NAME where ID=@ID")
        sq.AddString("@CODE", Code)
        sq.AddString("@NAME", Name)
        sq.AddInteger("@ID", Id)
        sq.Execute()
    End Sub

    '-GET DATAVIEW
    Public Function GetDataView() As DataView
        Dim dv As DataView = Main.DM.GetData("select * from INSIDTPS order by CODE")
        dv.Table.TableName = "INSIDTPS"
        Return dv
    End Function

    '<summary>
    ' This procedure removes a row from table by row id
    '<summary>
    Public Function DeleteRowById(ByVal nCurId As Integer) As Boolean
        Main.DM.Execute("delete from INSIDTPS where ID=" & nCurId.ToString)
        Return True
    End Function

    '<summary>
    ' This procedure returns row by Id
    '<summary>
    Public Function GetRowAddById(ByVal CurId As Integer) As DataRow
        Dim rw As DataRow
        If CurId = 0 Then
            ' The always-false "where 0" returns no rows but supplies the table schema, so the new
            ' row is detached and has its fields cleared.
            rw = Main.DM.GetData("select * from INSIDTPS where 0").Table.NewRow()
            Main.DM.ClearFieldsInNewRow(rw, "INSIDTPS")
        Else
            rw = Main.DM.GetDataRow("select * from INSIDTPS where ID=" & CurId.ToString)
        End If
        Return rw
    End Function

    '<summary>
    ' This procedure saves values from row into table row
    '<summary>
    Public Function SaveRowById(ByVal rw As DataRow, ByVal CurId As Integer) As Boolean
        '-If id=0 then new record
        If CurId = 0 Then
            Dim Id As Integer = Main.PK.GetNewId()
            ' AddRecord may skip the insert when the code already exists. True is returned either
            ' way, and the generated Id is then not used.
            Me.AddRecord(Id, rw("CODE"), rw("NAME"))
        Else
            Me.UpdateRecord(CurId, rw("CODE"), rw("NAME"))
        End If
        Return True
    End Function

    Public Function GetCodeByName(ByVal sName As String) As String
        ' Loads every type from the database on each call.
        Dim i As Integer, Items As arInsIdTypes = Me.GetInsIdTypes(), code As String = ""
        sName = sName.Trim().ToUpper()
        For i = 0 To Items.Count - 1
            ' Names are trimmed and upper-cased before comparing. The first match wins, and an
            ' empty string is returned when nothing matches.
            If Items(i).Name.Trim().ToUpper() = sName Then
                code = Items(i).Code
                Return code
            End If
        Next
        Return code
    End Function

    '-GET INSID_TYPES
    Public Function GetInsIdTypes(ByVal IsReLoad As Boolean) As arInsIdTypes
        Dim Items As New arInsIdTypes()
        Dim dv As DataView = Main.DM.GetData("select * from INSIDTPS order by CODE")

        For Each dr As DataRow In dv.Table.Rows
            Items.AddIdType(dr)
        Next

        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing

        Return Items
    End Function
    Public Function GetInsIdTypes() As arInsIdTypes
        Return Me.GetInsIdTypes(True)
    End Function

    '-GET InsIdType
    Public Function GetInsIdType(ByVal Id As Integer) As arInsIdTypes.drIdType
        ' A missing row yields a new, unfilled drIdType instead of Nothing.
        Dim dr As DataRow = Main.DM.GetDataRow("select * from INSIDTPS where ID=" & Id.ToString)
        Dim rw As New arInsIdTypes.drIdType()
        If Not dr Is Nothing Then
            rw.Id = dr("ID")
            rw.Code = dr("CODE").ToString.Trim
            rw.Name = dr("NAME").ToString.Trim
        End If
        Return rw
    End Function

    Public Function GetIdByCode(ByVal Code As String) As Integer
        ' A blank code skips the query, and the function then ends without Return, giving the
        ' Integer default of 0.
        If Code.Trim.Length > 0 Then
            ' Both sides are trimmed and upper-cased, so " mc " finds a stored "MC". LIMIT 1 takes
            ' only one ID if codes repeat.
            Dim cmd As New MySqlCommand("SELECT ID FROM INSIDTPS WHERE UPPER(TRIM(CODE)) = @CODE LIMIT 1", Main.DM.GetConnection)
            cmd.Parameters.AddWithValue("@CODE", Code.ToString.Trim.ToUpper)
            Dim res As Object = cmd.ExecuteScalar()
            ' No matching row and a NULL ID both map to 0, which AddRecord treats as "not
            ' present".
            If res Is Nothing OrElse IsDBNull(res) Then Return 0
            Return CInt(res)
        End If
    End Function

End Class
