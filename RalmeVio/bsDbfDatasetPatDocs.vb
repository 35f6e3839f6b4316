' Holds one PATDOCS record in public fields and runs SQL against that table. Clear resets the
' fields. LoadPatientDocsData fills them from one row for a patient, while Insert, DeleteRowById
' and GetDocName work only from their arguments and leave the fields unchanged. Insert fills the
' ID column from the caller's value and the date column from the current date.
Imports MySql.Data.MySqlClient

Public Class bsDbfDatasetPatDocs
    Implements IDisposable
    ''' <summary>
    ''' Only DeleteRowById reads TableName; Insert, LoadPatientDocsData and GetDocName write PATDOCS
    ''' directly, so changing this field affects only deletes.
    ''' </summary>
    Public TableName As String = "PATDOCS"
    Public Id As Integer
    Public IdPatient As Integer
    Public IdClaim As Integer
    Public IdTransact As Integer
    Public Name As String
    Public SavedDate As DateTime
    Public SavedPath As String

    Public Sub New()
        Me.Clear()
    End Sub

    Public Sub Clear()
        Id = 0
        IdPatient = 0
        IdClaim = 0
        IdTransact = 0
        Name = ""
        ' This fixed literal date is also what SavedDate holds after a load that finds no row.
        SavedDate = #12/30/1899#
        SavedPath = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        'Do nothing assuming that each instance of this class is used on a separate form.
        'If it is shared by several forms, create a shared connection at the Main level
    End Sub

    Public Function DeleteRowById(ByVal CurId As Integer) As Boolean
        ' Returns True whenever the statement runs, even if no row matches CurId; errors surface
        ' as exceptions from ExecuteNonQuery.
        Dim Cmd As New MySqlCommand("delete from " & TableName & " where ID=" & Trim(CurId.ToString), _
           DM.GetConnection())
        Cmd.ExecuteNonQuery()
        Return True
    End Function

    Public Sub Insert(ByVal nId As Integer, ByVal nIdPatient As Integer, ByVal nIdClaim As Integer, ByVal nIdTransact _
        As Integer, ByVal sWordtypeName As String, ByVal sFile As String)
        ' Values follow the column list, so sWordtypeName goes to NAME and sFile to SAVEDPATH,
        ' both passed through EscapeString.
        DM.Execute("insert into PATDOCS (ID,IDPAT,IDCLAIM,IDTRANSACT,DATE,NAME,SAVEDPATH) values (" & _
                   nId.ToString & "," & nIdPatient.ToString & "," & nIdClaim.ToString & "," & nIdTransact.ToString & _
                   "," & DtoC(Now.Date) & ",'" & MySqlHelper.EscapeString(sWordtypeName) & "','" & _
                   MySqlHelper.EscapeString(sFile) & "')")
    End Sub
    Public Function LoadPatientDocsData(ByVal nIdPatient As Integer) As Boolean
        ' Because Clear runs first, an id below 1 or a patient with no rows leaves only IdPatient
        ' set; for example, 0 returns True with every other field at its default.
        Me.Clear()
        IdPatient = nIdPatient
        If nIdPatient < 1 Then Return True
        Dim dv As DataView = DM.GetData("select * from PATDOCS where IDPAT=" & nIdPatient.ToString)
        If dv.Table.Rows.Count = 0 Then Return True
        Dim dr As DataRowView
        ' Takes the view's last row, and the query has no ORDER BY, so the row chosen depends on
        ' the order the server returns.
        dr = dv.Item(dv.Count - 1)
        Id = CInt(dr.Item("ID"))
        IdPatient = CInt(dr.Item("IDPAT"))
        IdClaim = CInt(dr.Item("IDCLAIM"))
        IdTransact = CInt(dr.Item("IDTRANSACT"))
        SavedDate = CDate(dr.Item("DATE"))
        Name = CStr(dr.Item("NAME"))
        SavedPath = CStr(dr.Item("SAVEDPATH"))
        Return True
    End Function

    Public Function GetDocName(ByVal nId As Integer) As String
        ' Yields "" for any id of 0 or less, or when no row has that id.
        GetDocName = ""
        If nId > 0 Then
            Dim dv As DataView = DM.GetData("select NAME from PATDOCS where ID=" & nId.ToString)
            If dv.Table.Rows.Count > 0 Then
                GetDocName = CStr(dv.Table.Rows(0).Item("NAME"))
            End If
            ' The table and view are emptied and disposed once NAME has been read.
            With dv
                .Table.Clear()
                .Table.Dispose()
                .Dispose()
                dv = Nothing
            End With
        End If
    End Function

End Class
