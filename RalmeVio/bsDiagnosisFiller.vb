' Seeds and refreshes the DIAGNOS table from XML resources read through Main.RM. Each method loads
' existing rows into a DataTable through Main.DM and builds the adapter commands it needs. It then
' reads the resource into a DataSet, copies rows from that DataSet's first table, and sends only
' the changed rows through the adapter. New IDs are taken one after another starting from
' Main.PK.GetNewId, and P_KEY is then set to the first unused value. The optional lo argument,
' when not Nothing, must be an FrReindex so it can receive progress.
Imports MySql.Data.MySqlClient

Public Class bsDiagnosisFiller
    ''' <summary>
    ''' Inserts the AMAICD04.XML rows only when the query with the NOT INFORMAL filter returns no
    ''' rows; if any row exists, nothing is changed. Exceptions from loading, reading or saving are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Shared Function SaveDefaultData(ByVal lo As Object) As Boolean
        Dim Insert As Boolean
        Dim oAdapter1 As New MySqlDataAdapter
        Dim oTable As New DataTable
        Dim ds As DataSet
        Dim oStream As IO.Stream
        Dim nNewID As Integer
        Dim oSourceRow As DataRow
        Dim oTargetRow As DataRow
        Dim i As Integer

        Main.DM.createSelectCommand(oAdapter1, "DIAGNOS", "NOT INFORMAL", "")
        oAdapter1.Fill(oTable)
        oTable.TableName = "DIAGNOS"
        Main.DM.createInsertCommand(oAdapter1, oTable, "DIAGNOS")

        If oTable.Rows.Count = 0 Then
            Insert = True
        End If

        If Insert Then
            ds = New DataSet
            oStream = Main.RM.GetFileAsStream("AMAICD04.XML")
            ds.ReadXml(oStream)
            oStream.Close()
            'Вставить данные из файла
            nNewID = Main.PK.GetNewId
            ' Each file row gets the next ID: if GetNewId gives 100 and the file has 3 rows, the
            ' IDs are 100, 101 and 102, and nNewID ends at 103.
            For i = 0 To ds.Tables(0).Rows.Count - 1
                oSourceRow = ds.Tables(0).Rows(i)
                oTargetRow = oTable.NewRow
                oTargetRow.Item("ID") = nNewID
                oTargetRow.Item("CODE") = oSourceRow.Item("CODE")
                ' CSTATUS keeps only its first character: 'AB' becomes 'A', while 'A' or an empty
                ' value is copied as is.
                If oSourceRow.Item("CSTATUS").ToString.Length > 1 Then
                    oTargetRow.Item("CSTATUS") = oSourceRow.Item("CSTATUS").ToString.Substring(0, 1)
                Else
                    oTargetRow.Item("CSTATUS") = oSourceRow.Item("CSTATUS")
                End If

                oTargetRow.Item("NAME") = oSourceRow.Item("NAME")
                oTargetRow.Item("INFORMAL") = False
                oTargetRow.Item("SCUT") = ""
                oTargetRow.Item("ISINACTIVE") = False
                oTargetRow.Item("ISUSERDIAG") = False
                oTargetRow.Item("VER") = oSourceRow.Item("VER")
                oTable.Rows.Add(oTargetRow)
                nNewID += 1
                ' Progress is reported after every row as (index, last index); for 3 rows the
                ' calls are (0,2), (1,2) and (2,2). A non-Nothing lo that is not an FrReindex
                ' throws InvalidCastException.
                If lo IsNot Nothing Then
                    CType(lo, FrReindex).ProgBarRefresh(i, ds.Tables(0).Rows.Count - 1)
                End If
            Next

            ' The adapter sends the added rows to MySQL in batches of up to 500 rows.
            oAdapter1.UpdateBatchSize = 500

            ' GetChanges returns Nothing when no row was added, for example with an empty file,
            ' and Update is skipped in that case.
            If oTable.GetChanges IsNot Nothing Then
                If oTable.GetChanges.Rows.Count > 0 Then
                    oAdapter1.Update(oTable.GetChanges)
                End If
            End If

            ' Runs only after Update returns, so a failed save leaves P_KEY unchanged; it stores
            ' the first ID that this run did not use.
            Main.DM.Execute("UPDATE P_KEY SET P_KEY=" & nNewID.ToString)
        End If
    End Function

    ''' <summary>
    ''' Follows the same steps as SaveDefaultData but reads AMAICD10.XML, and inserts only when no
    ''' DIAGNOS row matches VER = '10', so rows with other VER values do not block it.
    ''' </summary>
    Public Shared Function SaveDefaultData_ICD10(ByVal lo As Object) As Boolean
        Dim Insert As Boolean
        Dim oAdapter1 As New MySqlDataAdapter
        Dim oTable As New DataTable
        Dim ds As DataSet
        Dim oStream As IO.Stream
        Dim nNewID As Integer
        Dim oSourceRow As DataRow
        Dim oTargetRow As DataRow
        Dim i As Integer

        Main.DM.createSelectCommand(oAdapter1, "DIAGNOS", "VER = '10'", "")
        oAdapter1.Fill(oTable)
        oTable.TableName = "DIAGNOS"
        Main.DM.createInsertCommand(oAdapter1, oTable, "DIAGNOS")

        If oTable.Rows.Count = 0 Then
            Insert = True
        End If

        If Insert Then
            ds = New DataSet
            oStream = Main.RM.GetFileAsStream("AMAICD10.XML")
            ds.ReadXml(oStream)
            oStream.Close()
            'Вставить данные из файла
            nNewID = Main.PK.GetNewId
            For i = 0 To ds.Tables(0).Rows.Count - 1
                oSourceRow = ds.Tables(0).Rows(i)
                oTargetRow = oTable.NewRow
                oTargetRow.Item("ID") = nNewID
                oTargetRow.Item("CODE") = oSourceRow.Item("CODE")
                If oSourceRow.Item("CSTATUS").ToString.Length > 1 Then
                    oTargetRow.Item("CSTATUS") = oSourceRow.Item("CSTATUS").ToString.Substring(0, 1)
                Else
                    oTargetRow.Item("CSTATUS") = oSourceRow.Item("CSTATUS")
                End If

                oTargetRow.Item("NAME") = oSourceRow.Item("NAME")
                oTargetRow.Item("INFORMAL") = False
                oTargetRow.Item("SCUT") = ""
                oTargetRow.Item("ISINACTIVE") = False
                oTargetRow.Item("ISUSERDIAG") = False
                oTargetRow.Item("VER") = oSourceRow.Item("VER")
                oTable.Rows.Add(oTargetRow)
                nNewID += 1
                If lo IsNot Nothing Then
                    CType(lo, FrReindex).ProgBarRefresh(i, ds.Tables(0).Rows.Count - 1)
                End If
            Next

            oAdapter1.UpdateBatchSize = 500

            If oTable.GetChanges IsNot Nothing Then
                If oTable.GetChanges.Rows.Count > 0 Then
                    oAdapter1.Update(oTable.GetChanges)
                End If
            End If

            Main.DM.Execute("UPDATE P_KEY SET P_KEY=" & nNewID.ToString)
        End If
    End Function

    ''' <summary>
    ''' Merges AMAICD04.XML into the non-user diagnoses: codes not found are inserted, and codes
    ''' found keep their row. Any exception is shown with Main.ms and gives False; otherwise the
    ''' result is True. The lo argument is not used here.
    ''' </summary>
    Public Shared Function UpdateDiagnosis2010(lo As Object) As Boolean
        Dim oAdapter As New MySqlDataAdapter
        Dim oTable As New DataTable
        Dim oSourceRow As DataRow
        Dim oTargetRow As DataRow
        Dim i As Integer
        Dim ds As DataSet
        Dim oStream As IO.Stream
        Dim nNewID As Integer
        Dim aList1 As New ArrayList
        Dim aList2 As New ArrayList
        Dim n1 As Integer
        Dim n2 As Integer

        Try
            ' Stored VER 0 becomes 1 before the rows are loaded, so the loaded rows already carry
            ' the new value.
            Main.DM.Execute("Update DIAGNOS set Ver = 1 where Ver = 0")

            Main.DM.createSelectCommand(oAdapter, "DIAGNOS", "NOT ISUSERDIAG", "")
            oAdapter.Fill(oTable)
            oTable.TableName = "DIAGNOS"
            Main.DM.createInsertCommand(oAdapter, oTable, "DIAGNOS")
            Main.DM.createUpdateCommand(oAdapter, oTable, "DIAGNOS")

            ds = New DataSet
            oStream = Main.RM.GetFileAsStream("AMAICD04.XML")
            ds.ReadXml(oStream)
            oStream.Close()
            ' aList1 holds the codes trimmed and upper-cased in row order, so an index found in it
            ' is also that row's index in oTable; ' a10 ' matches 'A10'.
            For i = 0 To oTable.Rows.Count - 1
                aList1.Add(CType(oTable.Rows(i).Item("CODE"), String).Trim.ToUpper)
            Next
            'Вставить данные из файла
            nNewID = Main.PK.GetNewId
            ' n1 keeps the count of rows that existed before any insert. New rows are appended
            ' after it and are not added to aList1, so a code repeated in the file produces one
            ' new row for each occurrence.
            n1 = oTable.Rows.Count
            For i = 0 To ds.Tables(0).Rows.Count - 1
                oSourceRow = ds.Tables(0).Rows(i)
                aList2.Add(CType(oSourceRow.Item("CODE"), String).Trim.ToUpper)
                ' IndexOf returns the first matching row, or -1 when the code is new.
                n2 = aList1.IndexOf(CType(oSourceRow.Item("CODE"), String).Trim.ToUpper)
                oTargetRow = Nothing
                If n2 > -1 Then
                    oTargetRow = oTable.Rows(n2)
                End If
                If oTable.Rows.Count = 0 OrElse oTargetRow Is Nothing Then
                    oTargetRow = oTable.NewRow
                    oTargetRow.Item("ID") = nNewID
                    oTargetRow.Item("CODE") = oSourceRow.Item("CODE")
                    oTargetRow.Item("CSTATUS") = oSourceRow.Item("CSTATUS")
                    oTargetRow.Item("NAME") = oSourceRow.Item("NAME").ToString.Trim
                    oTargetRow.Item("INFORMAL") = False
                    oTargetRow.Item("SCUT") = ""
                    oTargetRow.Item("ISINACTIVE") = False
                    oTargetRow.Item("ISUSERDIAG") = False
                    oTargetRow.Item("VER") = oSourceRow.Item("VER")
                    oTable.Rows.Add(oTargetRow)
                Else
                    ' A matched row keeps its own data; only a VER of 0 is replaced with the
                    ' file's VER.
                    If CInt(oTargetRow.Item("VER")) = 0 Then
                        oTargetRow.Item("VER") = oSourceRow.Item("VER")
                    End If
                End If
                ' The counter advances for every file row, matched or not. Example: start 100 and
                ' 5 file rows, where only the 2nd and 5th are new; those get IDs 101 and 104, and
                ' P_KEY is set to 105.
                nNewID += 1
                oSourceRow = Nothing
            Next
            Main.DM.Execute("UPDATE P_KEY SET P_KEY=" & nNewID.ToString)

            For i = 0 To n1 - 1
                aList2.Contains(CType(oTable.Rows(i).Item("CODE"), String).Trim.ToUpper)
            Next

            ' Inserted rows and VER changes are sent to MySQL in batches of up to 500.
            oAdapter.UpdateBatchSize = 500

            If oTable.GetChanges IsNot Nothing AndAlso oTable.GetChanges.Rows.Count > 0 Then
                oAdapter.Update(oTable.GetChanges())
            End If

        Catch ex As Exception
            Main.ms(ex.ToString())
            Return False
        End Try

        Return True
    End Function

End Class
