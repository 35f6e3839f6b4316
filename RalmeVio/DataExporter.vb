''' <summary>
''' Writes a DataView to a CSV file: first a header line of the selected columns, then one quoted
''' line per row. In dtColNames each row gives a column's OLDNAME, an optional NEWNAME used in the
''' header, and a SELECT flag. WriteHeader removes the unselected columns from the view's own table,
''' so it must run before WriteData, and the caller's table loses those columns.
''' </summary>
Public Class DataExporter
	Private dv As DataView
	Private dtColNames As DataTable
	Private sFile As String

	Sub New(dtData As DataView, sFile As String, dtColNames As DataTable)
		dv = dtData
		Me.sFile = sFile
		Me.dtColNames = dtColNames
	End Sub
	Public Sub Export()
		WriteHeader()
		WriteData()
	End Sub

	Private Function WriteHeader() As Boolean
		Dim sLine As String = ""
		For n As Integer = 0 To dtColNames.Rows.Count - 1
			If CBool(dtColNames.Rows(n)("SELECT")) = True Then
				If dtColNames.Rows(n)("NEWNAME").ToString.Trim = "" Then
					sLine += dtColNames.Rows(n)("OLDNAME").ToString
				Else
					sLine += dtColNames.Rows(n)("NEWNAME").ToString
				End If
				sLine += ","
			Else
				dv.Table.Columns.Remove(dtColNames.Rows(n)("OLDNAME").ToString)
			End If
		Next
		' This drops the trailing comma, so at least one column must be selected.
		sLine = sLine.Substring(0, sLine.Length - 1)
		sLine += vbCrLf
		Main.WriteToFile(sFile, sLine)
		Return True
	End Function

	Private Function WriteData() As Boolean
		Dim sLine As String = ""
		For n As Integer = 0 To dv.Count - 1
			sLine = ""
			For c As Integer = 0 To dv.Table.Columns.Count - 1
				' Values are trimmed and inner quotes doubled: Say "Hi" becomes "Say ""Hi""".
				sLine += """" + dv(n)(c).ToString.Trim.Replace("""", """""") + """"
				If c < dv.Table.Columns.Count - 1 Then
					sLine += ","
				Else
					sLine += vbCrLf
				End If
			Next
			Main.WriteToFile(sFile, sLine)
		Next
		Return True
	End Function
End Class
