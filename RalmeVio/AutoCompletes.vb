' Looks up stored text by a shortcut key, and caches the shortcut/text entries from the AUTOCOMPL
' table in each instance. The first lookup or the first parameterless GetAutoCompletes call fills
' the cache. The overload that takes a flag rebuilds the cache from the database each time and
' gets each entry's text through DM.GetTextLines by its ID. Saving and deleting write the table
' and the text lines through DM but do not reload the cache, so a caller that needs fresh results
' calls GetAutoCompletes(True).
Imports MySql.Data.MySqlClient
Public Class AutoCompletes
	Public IsLoaded As Boolean = False
	Private AutoCompl As arAutoCompletes

	Public Function GetNewAutoComplete() As arAutoCompletes.drAutoComplete
		Return New arAutoCompletes.drAutoComplete
	End Function

	Sub New()
		IsLoaded = False
	End Sub

	''' <summary>
	''' Both sides are trimmed and upper-cased, so " ab " matches a stored "AB". The first match in
	''' SHORTCUT order wins, and an empty string comes back when nothing matches.
	''' </summary>
	Public Function GetAutoCompleteText(ByVal sShortcut As String) As String
		Dim sRet As String = ""
		sShortcut = sShortcut.Trim.ToUpper
		If AutoCompl Is Nothing Then
			AutoCompl = GetAutoCompletes()
		End If
		For n As Integer = 0 To AutoCompl.Count - 1
			If AutoCompl(n).Shortcut.Trim.ToUpper = sShortcut Then
				sRet = AutoCompl(n).Text
				Return sRet
			End If
		Next
		Return sRet
	End Function


	Public Function GetAutoCompletes(ByVal IsReLoad As Boolean) As arAutoCompletes
		' Every call to this overload replaces the cached list with a newly built one.
		AutoCompl = New arAutoCompletes

		Dim dv As DataView = DM.GetData("select * from AUTOCOMPL order by SHORTCUT")

		For Each dr As DataRow In dv.Table.Rows
			Dim sText As String = DM.GetTextLines(CType(dr("ID"), Integer))
			AutoCompl.AddAutoComplete(dr, sText)
		Next
		dv.Table.Clear()
		dv.Dispose()
		dv = Nothing

		Return AutoCompl
	End Function

	Public Function GetAutoCompletes() As arAutoCompletes
		If AutoCompl Is Nothing Then
			Return GetAutoCompletes(True)
		Else
			Return AutoCompl
		End If
	End Function

	Public Function DeleteAutoComplete(AutoComplete As arAutoCompletes.drAutoComplete) As Boolean
		DM.DeleteParText(AutoComplete.Id)
		' An Id of 0 marks an entry that was never inserted, so it has no AUTOCOMPL row to delete.
		If AutoComplete.Id <> 0 Then
			DM.Execute("delete from AUTOCOMPL where ID=" + AutoComplete.Id.ToString)
		End If
		Return True
	End Function

	Public Function SaveAutoComplete(AutoComplete As arAutoCompletes.drAutoComplete) As Boolean
		' An Id of 0 marks a new entry: it gets a key from PK.GetNewId, written back onto the
		' object so a later save updates the row instead of inserting again.
		If AutoComplete.Id = 0 Then
			AutoComplete.Id = PK.GetNewId
			Dim sqlCmd As New SQL("insert into AUTOCOMPL (ID,SHORTCUT) values (@ID,@SHORTCUT)")
			sqlCmd.AddInteger("@ID", AutoComplete.Id)
			sqlCmd.AddString("@SHORTCUT", AutoComplete.Shortcut)
			sqlCmd.Execute()
		Else
			Dim sqlCmd As New SQL("update AUTOCOMPL set SHORTCUT=@SHORTCUT where ID=@ID")
			sqlCmd.AddString("@SHORTCUT", AutoComplete.Shortcut)
			sqlCmd.AddInteger("@ID", AutoComplete.Id)
			sqlCmd.Execute()
		End If
		' The text is stored apart from the AUTOCOMPL row and keyed by the same Id, so it can only
		' be saved once the row has its Id.
		DM.SaveTextLines(AutoComplete.Id, AutoComplete.Text)
		Return True
	End Function


End Class
