' Reads and writes rows of the NOTES table and maps them to and from arNotes.drNote objects.
' GetNotes and GetNote copy database columns into note objects, splitting the stored FILEFNAME
' into FilePath and FileName, and SaveRow joins them back when writing. SaveRow chooses insert or
' update by whether the note's Id is 0, and DeleteRow removes a row by Id. Lists are ordered by
' DOS and then CODE.
Imports System.IO

Public Class Notes

    Public Sub New()
    End Sub '------------------------------------------------------------------------------------------
    Public Function GetNewNote() As arNotes.drNote
        Return New arNotes.drNote()
    End Function '------------------------------------------------------------------------------------

    Public Function GetDataView() As DataView

        ' Open DataView
        Dim dv As DataView = DM.GetData("select * from NOTES order by DOS,CODE")
        ' AllowNew False means no rows can be added through this view.
        dv.AllowNew = False

        Return dv
    End Function '--------------------------------------------------------------------------------------

    Public Function GetNotes(IdPatient As Integer, IsReLoad As Boolean) As arNotes
        Dim arNotes As New arNotes()

        Dim rows As DataView

        ' IdPatient 0 selects the notes of every patient; any other value filters on IDPATIENT.
        If IdPatient = 0 Then
            rows = DM.GetData("select * from NOTES order by DOS,CODE")
        Else
            rows = DM.GetData("select * from NOTES where IDPATIENT=" + IdPatient.ToString() + " order by DOS,CODE")
        End If
        For i As Integer = 0 To rows.Count - 1
            ' Each row is copied column by column into the entry reached through ItemLast after
            ' AddNote.
            arNotes.AddNote()
            arNotes.ItemLast.Id = rows(i).Item("ID")
            arNotes.ItemLast.IdPatient = rows(i).Item("IDPATIENT")
            arNotes.ItemLast.IdClaim = rows(i).Item("IDCLAIM")

            arNotes.ItemLast.DOS = rows(i).Item("DOS")
            arNotes.ItemLast.Code = CType(rows(i).Item("CODE"), String).Trim()
            arNotes.ItemLast.Note = CType(rows(i).Item("NOTE"), String).Trim()
            ' FILEFNAME holds directory and file name in one column; SaveRow later writes FilePath
            ' + FileName back into it.
            arNotes.ItemLast.FilePath = CheckFolderPath(Path.GetDirectoryName(rows(i).Item("FILEFNAME")).Trim())
            arNotes.ItemLast.FileName = Path.GetFileName(rows(i).Item("FILEFNAME")).Trim()
            arNotes.ItemLast.IsNew = False
        Next
        ' The rows are already copied into arNotes, so the underlying table can be cleared and the
        ' view disposed before returning.
        rows.Table.Clear()
        rows.Dispose()
        rows = Nothing
        GetNotes = arNotes
    End Function '---------------------------------------------------------------------------------------------------

    Public Function GetNotes(IdPatient As Integer) As arNotes
        Return GetNotes(IdPatient, False)
    End Function '---------------------------------------------------------------------------------------------------

    Public Function GetNotes() As arNotes
        ' The parameterless overload loads the notes of all patients.
        Return GetNotes(0, True)
    End Function '---------------------------------------------------------------------------------------------------

    Public Function GetNote(Id As Integer) As arNotes.drNote
        Dim row As DataRow = DM.GetDataRow("select * from NOTES where ID=" + Id.ToString + " ORDER BY DOS")
        Dim Note As New arNotes.drNote()

        ' No matching row returns a new empty note rather than Nothing.
        If row Is Nothing Then Return Note
        Note.Id = row.Item("ID")
        Note.IdPatient = row.Item("IDPATIENT")
        Note.IdClaim = row.Item("IDCLAIM")

        Note.DOS = row.Item("DOS")
        Note.Code = CType(row.Item("CODE"), String).Trim()
        Note.Note = CType(row.Item("NOTE"), String).Trim()
        Note.FileName = Path.GetFileName(row.Item("FILEFNAME")).Trim()
        Note.FilePath = CheckFolderPath(Path.GetDirectoryName(row.Item("FILEFNAME"))).Trim()
        Return Note
    End Function '------------------------------------------------------------------------------------

    Public Function DeleteRow(Note As arNotes.drNote) As Boolean
        Dim sCommand As String
        ' A note never saved has Id 0 and has no row to delete; True is returned in both cases.
        If Note.Id <> 0 Then
            sCommand = "delete from NOTES where ID=" + Note.Id.ToString
            DM.Execute(sCommand)
        End If
        Return True
    End Function '---------------------------------------------------------------------------------------

    Public Function SaveRow(Note As arNotes.drNote) As Boolean

        If Note.Id = 0 Then
            ' A new note takes its ID from PK.GetNewId before the insert. The ID is set back to 0
            ' if the insert fails, so a later SaveRow runs the insert again.
            Note.Id = PK.GetNewId()
            ' Values go in as parameters, so quotes in CODE or NOTE are sent as data and do not
            ' change the statement.
            Dim sCommandInsert As String = "insert into NOTES (ID,IDPATIENT,IDCLAIM,DOS,CODE,NOTE,FILEFNAME) values (@ID,@IDPATIENT,@IDCLAIM,@DOS,@CODE,@NOTE,@FILEFNAME)"
            Dim CommandInsert As New MySql.Data.MySqlClient.MySqlCommand(sCommandInsert, DM.GetConnection)
            CommandInsert.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Note.Id
            CommandInsert.Parameters.Add("@IDPATIENT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Note.IdPatient
            CommandInsert.Parameters.Add("@IDCLAIM", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Note.IdClaim
            CommandInsert.Parameters.Add("@DOS", MySql.Data.MySqlClient.MySqlDbType.Date).Value = Note.DOS
            CommandInsert.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Note.Code
            CommandInsert.Parameters.Add("@NOTE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Note.Note
            ' FilePath and FileName are joined into the single FILEFNAME column, the reverse of
            ' the split in GetNotes and GetNote.
            CommandInsert.Parameters.Add("@FILEFNAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Note.FilePath + Note.FileName
            Try
                CommandInsert.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(CS_SAVINGERROR + vbCr + ex.ToString + vbCr + "Command: " + sCommandInsert)
                Note.Id = 0
                Return False
            End Try
            CommandInsert.Dispose()
            CommandInsert = Nothing
        Else
            Dim sCommandUpdate As String = "update NOTES set IDPATIENT=@IDPATIENT,IDCLAIM=@IDCLAIM,DOS=@DOS,CODE=@CODE,NOTE=@NOTE,FILEFNAME=@FILEFNAME where ID=@ID"
            Dim CommandUpdate As New MySql.Data.MySqlClient.MySqlCommand(sCommandUpdate, DM.GetConnection)
            CommandUpdate.Parameters.Add("@IDPATIENT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Note.IdPatient
            CommandUpdate.Parameters.Add("@IDCLAIM", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Note.IdClaim
            CommandUpdate.Parameters.Add("@DOS", MySql.Data.MySqlClient.MySqlDbType.Date).Value = Note.DOS
            CommandUpdate.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Note.Code
            CommandUpdate.Parameters.Add("@NOTE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Note.Note
            CommandUpdate.Parameters.Add("@FILEFNAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Note.FilePath + Note.FileName
            ' @ID is added last here, but parameters are matched by name, so its place in the list
            ' does not matter.
            CommandUpdate.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Note.Id
            Try
                CommandUpdate.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(CS_SAVINGERROR + vbCr + ex.ToString + vbCr + "Command: " + sCommandUpdate)
                ' A failed update leaves Id and IsNew as they were.
                Return False
            End Try
            CommandUpdate.Dispose()
            CommandUpdate = Nothing
        End If

        ' IsNew is cleared only after a successful insert or update.
        Note.IsNew = False
        Return True
    End Function '-------------------------------------------------------------------------------------------------------------------
End Class
