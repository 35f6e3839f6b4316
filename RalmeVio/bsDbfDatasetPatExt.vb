''' <summary>
''' Patient notes (from PATEXT table).
''' </summary>
Public Class bsDbfDatasetPatExt
    ''' <summary>
    ''' Returns "" for IDs below 1 or when no PATEXT rows exist. Otherwise the NOTE values of the
    ''' patient's rows, keyed by ID, are joined in BLOCK order and passed through UnPackEnters.
    ''' </summary>
    Public Function GetPatientNotes(ByVal IdPatient As Integer) As String
        If IdPatient < 1 Then Return ""
        Dim vw As DataView = DM.GetData("select ID,BLOCK,NOTE from PATEXT where ID=" & IdPatient.ToString & " order by BLOCK")
        If vw.Table.Rows.Count = 0 Then
            vw.Dispose()
            vw = Nothing
            Return ""
        End If
        Dim sNotes As String = ""
        For i As Integer = 0 To vw.Count - 1
            sNotes = sNotes & CStr(vw(i)("NOTE"))
        Next
        vw.Dispose()
        vw = Nothing
        sNotes = UnPackEnters(sNotes)
        Return sNotes
    End Function
End Class
