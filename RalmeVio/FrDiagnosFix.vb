' Runs a three-stage repair of the DIAGNOS table on background workers that start one after
' another. The first stage refreshes built-in ICD-9 codes from the AMAICD04.XML resource, the
' second refreshes ICD-10 codes from AMAICD10.XML, and the third removes duplicated ICD-9 rows
' after moving their references. Each stage starts only from the previous worker's
' RunWorkerCompleted, so the stages never overlap. Workers report to three progress bars and
' labels through OnUI. They also set the IsICD9Done, IsICD10Done and IsDupesDone flags, which the
' closing handler reads to decide whether to warn.
Imports MySql.Data.MySqlClient
Public Class FrDiagnosFix : Inherits bsForm
    ''' <summary>
    ''' First worker, started by the constructor; runs the ICD-9 stage.
    ''' </summary>
    Private WithEvents bgw As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Started from bgw's completion; runs the ICD-10 stage.
    ''' </summary>
    Private WithEvents bgw2 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Started from bgw2's completion; runs the duplicate cleanup.
    ''' </summary>
    Private WithEvents bgw3 As System.ComponentModel.BackgroundWorker

    Private Sub FrDiagnosFix_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If any stage is unfinished, closing must be confirmed; any answer other than Yes cancels
        ' the close and keeps the form open.
        If Not IsICD10Done OrElse Not IsICD9Done OrElse Not IsDupesDone Then
            If MsgBox("This will terminate the verification process, are you sure?", vbYesNo) <> MsgBoxResult.Yes Then
                e.Cancel = True
            End If
        End If
        DM.CloseConnection()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Assigning the WithEvents fields is what attaches the Handles-clause handlers below, so
        ' the workers must be created before bgw is started.
        bgw = New System.ComponentModel.BackgroundWorker
        bgw2 = New System.ComponentModel.BackgroundWorker
        bgw3 = New System.ComponentModel.BackgroundWorker
        ' Add any initialization after the InitializeComponent() call.
        bgw.RunWorkerAsync()
    End Sub

    Private Sub OnUI(ByVal a As Action)
        ' Marshals to the UI thread when called from a worker and the form's handle exists;
        ' otherwise the action runs directly on the caller's thread.
        If Me.InvokeRequired AndAlso Me.IsHandleCreated Then
            Me.Invoke(a)
        Else
            a()
        End If
    End Sub

    Private Sub RunICD9Fix()
        ' The ICD-9 refresh runs only when 22000 or more built-in non-ICD-10 rows exist; with
        ' 21999 rows the stage is marked done and its bar filled without touching any data.
        If DM.GetDataCount("SELECT COUNT(ID) FROM DIAGNOS WHERE VER <> 10 AND NOT ISUSERDIAG") < 22000 Then
            OnUI(Sub() ProgressBar1.Value = ProgressBar1.Maximum)
            IsICD9Done = True
        Else
            FixICD9()
        End If
    End Sub

    ''' <summary>
    ''' Matches each XML row to a stored ICD-9 row by name, compared trimmed and upper-cased, and
    ''' copies the XML code onto it. Only changed rows are written back, in batches of 500. Any
    ''' exception is shown through ms, and the stage is still marked done.
    ''' </summary>
    Sub FixICD9()
        Try
            OnUI(Sub() LbICD9.Text = "In Progress, please wait ...")
            Dim NaM As String
            Dim dta As New DataTable
            Dim ndta As DataSet
            Dim r As DataRow
            Dim i, n As Integer

            Dim adapterDiagnos As New MySqlDataAdapter
            ' Only built-in, non-ICD-10 rows are loaded, and only loaded rows can be updated, so
            ' user diagnoses are not rewritten.
            DM.createSelectCommand(adapterDiagnos, "DIAGNOS", "NOT ISUSERDIAG AND VER <> 10", "")
            AddHandler adapterDiagnos.RowUpdated, AddressOf adapterDiagnos2_RowUpdated
            adapterDiagnos.Fill(dta)
            dta.TableName = "DIAGNOS"
            ' These builders receive the filled table, so they are created after Fill.
            DM.createUpdateCommand(adapterDiagnos, dta, "DIAGNOS")
            DM.createDeleteCommand(adapterDiagnos, dta, "DIAGNOS")

            ndta = New DataSet
            Dim s As IO.Stream
            s = RM.GetFileAsStream("AMAICD04.XML")
            ndta.ReadXml(s)
            s.Close()
            Dim nam1, nam2 As New ArrayList

            ' nam1 keeps the same order as dta.Rows, so an index found in nam1 addresses the
            ' matching DataRow.
            For i = 0 To dta.Rows.Count - 1
                nam1.Add(CStr(dta.Rows(i)("NAME")).Trim.ToUpper)
            Next
            n = dta.Rows.Count

            For i = 0 To ndta.Tables(0).Rows.Count - 1
                r = ndta.Tables(0).Rows(i)
                nam2.Add(CStr(r("NAME")).Trim.ToUpper)
                ' IndexOf returns the first match, so when two stored rows share a name only the
                ' earlier one receives the code. An XML name with no stored match gives ii = -1
                ' and is skipped.
                Dim ii As Integer = nam1.IndexOf(CStr(r("NAME")).Trim.ToUpper)
                Dim r2 As DataRow = Nothing
                If ii > -1 Then
                    r2 = dta.Rows(ii)
                End If
                If dta.Rows.Count <> 0 AndAlso r2 IsNot Nothing Then
                    r2("CODE") = r("CODE")
                End If


                r = Nothing
            Next

            Dim chan As DataTable = dta.GetChanges
            If chan IsNot Nothing Then
                OnUI(Sub() ProgressBar1.Value = 0)
                ' Maximum is the changed-row count plus one. With 1200 changes it is 1201, so the
                ' 500-step handler advances to 500 and then 1000 and stops there.
                OnUI(Sub() ProgressBar1.Maximum = chan.Rows.Count + 1)
            End If
            adapterDiagnos.UpdateBatchSize = 500
            If dta.GetChanges Is Nothing = False AndAlso dta.GetChanges.Rows.Count > 0 Then
                ' GetChanges returns a copy holding only the modified rows, so unchanged rows send
                ' no statements.
                adapterDiagnos.Update(dta.GetChanges)
            End If
        Catch ex As Exception
            ms(ex.ToString)
        End Try
        OnUI(Sub() LbICD9.Text = "Completed")
        ' Set outside the Try, so the closing handler treats the stage as finished even after a
        ' caught failure.
        IsICD9Done = True
    End Sub

    ''' <summary>
    ''' Written by worker threads and read by FormClosing on the UI thread. The ICD-9 and ICD-10
    ''' flags become True even after a caught failure.
    ''' </summary>
    Private IsICD10Done As Boolean = False
    Private IsICD9Done As Boolean = False
    Private IsDupesDone As Boolean = False


    Private Sub RunICD10Fix()
        ' The ICD-10 refresh is triggered only by duplicated current codes: codes with CSTATUS 'C'
        ' that appear on more than one ICD-10 row.
        Dim dvDupCodes As DataView = DM.GetData("SELECT CODE, COUNT(CODE) FROM DIAGNOS WHERE VER = 10 AND CSTATUS = 'C'" & _
                    "GROUP BY CODE HAVING COUNT(CODE) > 1")

        ' A Nothing result is treated like no duplicates, so the stage is skipped and marked done.
        If dvDupCodes Is Nothing OrElse dvDupCodes.Count = 0 Then
            OnUI(Sub() ProgressBar2.Value = ProgressBar2.Maximum)
            IsICD10Done = True
        Else
            FixICD10()
        End If
    End Sub
  
    Private Sub FixICD10()
        Try
            OnUI(Sub() LbICD10.Text = "In Progress, please wait ...")
            Dim ms As System.IO.Stream
            Dim NaM As String
            Dim dta As New DataTable
            Dim ndta As DataSet
            Dim r As DataRow
            Dim i, n As Integer

            Dim adapterDiagnos As New MySqlDataAdapter
            ' Loads all built-in ICD-10 rows, not only the duplicated codes that RunICD10Fix
            ' found.
            DM.createSelectCommand(adapterDiagnos, "DIAGNOS", "NOT ISUSERDIAG AND VER = 10", "")
            AddHandler adapterDiagnos.RowUpdated, AddressOf adapterDiagnos_RowUpdated
            adapterDiagnos.Fill(dta)
            dta.TableName = "DIAGNOS"
            DM.createUpdateCommand(adapterDiagnos, dta, "DIAGNOS")

            ndta = New DataSet
            ms = RM.GetFileAsStream("AMAICD10.XML")

            ndta.ReadXml(ms)
            ms.Close()
            Dim nam1, nam2 As New ArrayList

            For i = 0 To dta.Rows.Count - 1
                nam1.Add(CStr(dta.Rows(i)("NAME")).Trim.ToUpper)
            Next
            n = dta.Rows.Count
            For i = 0 To ndta.Tables(0).Rows.Count - 1
                r = ndta.Tables(0).Rows(i)
                nam2.Add(CStr(r("NAME")).Trim.ToUpper)
                Dim ii As Integer = nam1.IndexOf(CStr(r("NAME")).Trim.ToUpper)
                Dim r2 As DataRow = Nothing
                If ii > -1 Then
                    r2 = dta.Rows(ii)
                End If
                If dta.Rows.Count <> 0 AndAlso r2 IsNot Nothing Then

                    Dim newcd As String = r("CODE").ToString
                    'move decimal if needed
                    If Not newcd.Contains(".") AndAlso newcd.Trim.Length > 3 Then
                        newcd = newcd.Insert(3, ".")
                    End If
                    r2("CODE") = newcd
                End If

                r = Nothing
            Next

            ' Batch size 500 matches the 500-step increments in adapterDiagnos_RowUpdated.
            adapterDiagnos.UpdateBatchSize = 500
            Dim chan As DataTable = dta.GetChanges
            If chan IsNot Nothing Then
                OnUI(Sub() ProgressBar2.Value = 0)
                OnUI(Sub() ProgressBar2.Maximum = chan.Rows.Count + 1)
            End If

            If dta.GetChanges Is Nothing = False AndAlso dta.GetChanges.Rows.Count > 0 Then
                adapterDiagnos.Update(dta.GetChanges)
            End If
        Catch ex As Exception
            ms(ex.ToString)
        End Try
        OnUI(Sub() LbICD10.Text = "Completed")
        IsICD10Done = True
    End Sub
  
    ''' <summary>
    ''' Each pass handles at most one row per duplicated ICD-9 code. A code with three copies needs
    ''' two passes. Passes repeat until no duplicated ICD-9 code remains.
    ''' </summary>
    Private Sub FixDupes()
        ' Each pass re-queries the duplicates, so rows deleted in the previous pass are not seen
        ' again. The loop exits only on a pass that finds none.
        Do


            Dim dp As DataView = DM.GetData("SELECT TRIM(CODE) as code FROM DIAGNOS WHERE VER != 10 GROUP BY CODE HAVING COUNT(CODE) > 1")
            OnUI(Sub() LbDupes.Text = "In Progress, please wait ...")
            Dim stb As New System.Text.StringBuilder
            Dim dt As DataView
            OnUI(Sub() ProgressBar3.Value = 0)
            ' One progress step per duplicated code.
            OnUI(Sub() ProgressBar3.Maximum = dp.Count)
            For i = 0 To dp.Count - 1
                Dim cod As String = dp.Item(i)("CODE").ToString
                ' ORDER BY 1 DESC sorts by ID, so item 0 holds the code's highest ID, and that row
                ' is the one removed in this pass.
                dt = DM.GetData("SELECT ID,CODE FROM DIAGNOS WHERE VER != 10 AND TRIM(CODE) = '" & MySqlHelper.EscapeString(cod) & "' ORDER BY 1 DESC")
                ' The highest-ID row is checked against all six diagnosis columns of CLAIMS and
                ' TRANSACT. A referenced row has its references moved before it is deleted.
                If DM.GetDataCount(String.Format("SELECT COUNT(*) FROM CLAIMS WHERE IDDIAGNOS1 = {0} or IDDIAGNOS2 = {0} or IDDIAGNOS3 = {0} or IDDIAGNOS4 = {0} or IDDIAGNOS5 = {0} or IDDIAGNOS6 = {0} ", dt.Item(0).Item(0).ToString)) > 0 OrElse DM.GetDataCount(String.Format("SELECT COUNT(*) FROM TRANSACT WHERE IDDIAGNOS = {0} or IDDIAGNOS2 = {0} or IDDIAGNOS3 = {0} or IDDIAGNOS4 = {0} or IDDIAGNOS5 = {0} or IDDIAGNOS6 = {0} ", dt.Item(0).Item(0).ToString)) > 0 Then
                    dt = DM.GetData("SELECT id from DIAGNOS WHERE VER != 10 AND TRIM(CODE) = '" & MySqlHelper.EscapeString(dt.Item(0)("CODE").ToString.Trim) & "' ORDER BY 1 DESC")
                    ' Repoints each reference from the highest ID to the next-highest, then
                    ' deletes the highest at once. With IDs 12, 9 and 5 sharing a code, references
                    ' to 12 move to 9 and 12 is deleted; the next pass moves references to 9 over
                    ' to 5.
                    If dt.Count > 1 Then
                        DM.Execute(String.Format("UPDATE CLAIMS SET IDDIAGNOS1 = {0} WHERE IDDIAGNOS1 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE CLAIMS SET IDDIAGNOS2 = {0} WHERE IDDIAGNOS2 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE CLAIMS SET IDDIAGNOS3 = {0} WHERE IDDIAGNOS3 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE CLAIMS SET IDDIAGNOS4 = {0} WHERE IDDIAGNOS4 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE CLAIMS SET IDDIAGNOS5 = {0} WHERE IDDIAGNOS5 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE CLAIMS SET IDDIAGNOS6 = {0} WHERE IDDIAGNOS6 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE TRANSACT SET IDDIAGNOS = {0} WHERE IDDIAGNOS = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE TRANSACT SET IDDIAGNOS2 = {0} WHERE IDDIAGNOS2 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE TRANSACT SET IDDIAGNOS3 = {0} WHERE IDDIAGNOS3 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE TRANSACT SET IDDIAGNOS4 = {0} WHERE IDDIAGNOS4 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE TRANSACT SET IDDIAGNOS5 = {0} WHERE IDDIAGNOS5 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(String.Format("UPDATE TRANSACT SET IDDIAGNOS6 = {0} WHERE IDDIAGNOS6 = {1}", dt.Item(1)("ID").ToString, dt.Item(0)("ID").ToString))
                        DM.Execute(" DELETE FROM DIAGNOS WHERE ID = " & dt.Item(0)("ID").ToString)
                    End If
                Else
                    ' Rows that no claim or transaction references are queued as one multi-statement delete
                    ' instead of being removed one at a time.
                    stb.Append(" DELETE FROM DIAGNOS WHERE ID = " & dt.Item(0).Item(0).ToString & ";")
                End If

                ' Queued deletes are flushed whenever i is a multiple of 500, including i = 0, so
                ' at most 500 statements build up before they are sent.
                If i Mod 500 = 0 Then
                    If stb.ToString.Trim.Length > 0 Then
                        DM.Execute(stb.ToString)
                        stb.Clear()
                    End If
                End If
                OnUI(Sub() ProgressBar3.Value += 1)
            Next

            ' Sends the leftover queued deletes. The StringBuilder is created fresh on the next
            ' pass.
            If stb.ToString.Trim.Length > 0 Then
                DM.Execute(stb.ToString)
            ElseIf dp.Count = 0 Then
                Exit Do
            End If
        Loop
        ' Reached only after a pass that found no duplicates.
        OnUI(Sub() ProgressBar3.Value = ProgressBar3.Maximum)
        OnUI(Sub() LbDupes.Text = "Completed")
        IsDupesDone = True
    End Sub
    Private Sub bgw_DoWork(ByVal sender As Object, _
   ByVal e As System.ComponentModel.DoWorkEventArgs) _
  Handles bgw.DoWork
        ' Skips the ICD-9 stage if it is already done.
        If Not IsICD9Done Then RunICD9Fix()
    End Sub
    Private Sub bgw_RunWorkerCompleted(ByVal sender As Object, _
  ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
Handles bgw.RunWorkerCompleted
        ' Chains to the ICD-10 stage whether or not bgw's work raised an exception, since e.Error
        ' is not read here.
        bgw2.RunWorkerAsync()
    End Sub

    Private Sub bgw2_DoWork(ByVal sender As Object, _
ByVal e As System.ComponentModel.DoWorkEventArgs) _
Handles bgw2.DoWork
        ' Runs unconditionally, unlike bgw_DoWork, which checks IsICD9Done first.
        RunICD10Fix()
    End Sub
    Private Sub bgw2_RunWorkerCompleted(ByVal sender As Object, _
  ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
Handles bgw2.RunWorkerCompleted
        ' Chains to the duplicate cleanup, again without reading e.Error.
        bgw3.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Progress handler for the ICD-10 batch update. A call from a worker thread is re-run on the
    ''' UI thread through OnUI. Each call adds 500, and once a full step would pass Maximum the bar
    ''' stays where it is.
    ''' </summary>
    Private Sub adapterDiagnos_RowUpdated(sender As Object, e As MySqlRowUpdatedEventArgs)
        If Me.InvokeRequired Then
            OnUI(Sub() adapterDiagnos_RowUpdated(sender, e))
            Return
        End If
        If Me.ProgressBar2.Value + 500 <= Me.ProgressBar2.Maximum Then
            Me.ProgressBar2.Value += 500
        Else
            Me.ProgressBar2.Value = Me.ProgressBar2.Value
        End If
    End Sub
    
    ''' <summary>
    ''' Same as adapterDiagnos_RowUpdated, but for ProgressBar1 and the ICD-9 update.
    ''' </summary>
    Private Sub adapterDiagnos2_RowUpdated(sender As Object, e As MySqlRowUpdatedEventArgs)
        If Me.InvokeRequired Then
            OnUI(Sub() adapterDiagnos2_RowUpdated(sender, e))
            Return
        End If
        If Me.ProgressBar1.Value + 500 <= Me.ProgressBar1.Maximum Then
            Me.ProgressBar1.Value += 500
        Else
            Me.ProgressBar1.Value = Me.ProgressBar1.Value
        End If
    End Sub

    Private Sub bgw3_DoWork(ByVal sender As Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles bgw3.DoWork
        ' FixDupes catches nothing, so any exception reaches bgw3_RunWorkerCompleted as e.Error.
        FixDupes()
    End Sub
    Private Sub bgw3_RunWorkerCompleted(ByVal sender As Object, _
  ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
Handles bgw3.RunWorkerCompleted
        ' On failure only the message is shown. The bar stays unfilled, no restart prompt appears,
        ' and IsDupesDone stays False, so closing will still ask for confirmation.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
            Return
        End If
        ProgressBar3.Value = ProgressBar3.Maximum
        MsgBox("Operation Completed, please restart " & C_MED)
    End Sub
End Class
