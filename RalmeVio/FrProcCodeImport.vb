' Imports code lists from a pipe-delimited text file into database tables, with the work done on a
' BackgroundWorker so the form stays responsive. The user picks a data type in cmImportDataTypes
' and a file through Browse, and Start runs bw, whose DoWork handler calls LoadData on a worker
' thread. LoadData reads the file twice: the first pass checks the header line against the chosen
' type and counts the lines for the progress bar, and the second pass hands each data line to the
' matching Save routine. Each Save routine skips blank or already stored codes. Every UI update
' from LoadData goes through Me.Invoke, because it runs off the UI thread. Stop requests
' cancellation, which is checked between lines, and Close is refused while the worker is busy.
Imports System.ComponentModel

Partial Public Class FrProcCodeImport
    Inherits bsFormCloseOnly

    ''' <summary>
    ''' The single worker for every import; IsBusy on it drives IsValid and the Start button, and
    ''' WithEvents lets bw_DoWork handle its DoWork event.
    ''' </summary>
    Private WithEvents bw As New BackgroundWorker()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        ' Also set again in BtStartImport_Click, because the Stop handler clears it.
        Me.bw.WorkerSupportsCancellation = True

        Me.Text = "Codes Import"

        Me.BtStopImport.Enabled = False

        ' Start stays off until Browse has put a file path in TxFilePath.
        Me.BtStartImport.Enabled = False

        Me.cmImportDataTypes.ReloadData()
    End Sub

    ''' <summary>
    ''' False while the worker is running; BtClose_Click uses this to block closing mid-import.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        If bw.IsBusy Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The whole first line, uppercased but not trimmed, must equal the header for the selected
    ''' type, so a trailing space or delimiter fails the check. Type 0 returns False without a
    ''' message; a mismatch or an unknown type falls through to the message box.
    ''' </summary>
    Private Function CheckFileType(ByVal FirstLine As String) As Boolean
        Dim sVal As Integer = Me.cmImportDataTypes.Value
        Select Case sVal
            Case 0
                Return False
            Case Main.CN_IMPORT_PROCEDURE_CODES_1
                If FirstLine.ToUpper.Equals("PROCEDURE CODES") Then Return True
            Case Main.CN_IMPORT_MODIFIER_CODES_2
                If FirstLine.ToUpper.Equals("MODIFIER CODES") Then Return True
            Case Main.CN_IMPORT_UB_REVS_3
                If FirstLine.ToUpper.Equals("UBREVS CODES") Then Return True
            Case Main.CN_IMPORT_HPPS_CODES_4
                If FirstLine.ToUpper.Equals("HPPS CODES") Then Return True
            Case Main.CN_IMPORT_OCCUR_5
                If FirstLine.ToUpper.Equals("OCCUR CODE") Then Return True
            Case Main.CN_IMPORT_PATCOND_6
                If FirstLine.ToUpper.Equals("PATCOND CODE") Then Return True
            Case Main.CN_IMPORT_PROCEDURE_CODES2_7
                If FirstLine.ToUpper.Equals("PROCEDURE CODES INC FEE") Then Return True
        End Select
        MsgBox("Selected data type mismatches the contents of the selected file. Please verify and try again.")
        Return False
    End Function

    ''' <summary>
    ''' Runs on the worker thread. Early Returns still go through Finally, which closes the reader
    ''' and re-enables the form.
    ''' </summary>
    Private Function LoadData() As Boolean
        Dim mStream As System.IO.StreamReader
        Dim sTr As String
        ' Index starts at -1 so the header line is not counted: a header plus 3 data lines leaves
        ' Index at 3 after the first pass.
        Dim Index As Integer = -1
        Try
            Me.Invoke(New MethodInvoker(AddressOf Disableform))
            mStream = New System.IO.StreamReader(Me.TxFilePath.Text)

            Dim SelVal As Integer = cmImportDataTypes.Value
            If SelVal = 0 Then
                MsgBox("Plese select Data Type")
                Me.Invoke(New MethodInvoker(Sub() cmImportDataTypes.Focus()))
                Return False
            End If

            If TxFilePath.Text.Trim.Length = 0 Then
                MsgBox("Please select file to be imported")
                Me.Invoke(New MethodInvoker(Sub() TxFilePath.Focus()))
                Return False
            End If

            While Not mStream.EndOfStream
                sTr = mStream.ReadLine()
                ' Only the header line is checked for the file type; a mismatch stops the import
                ' before anything is saved.
                If Index = -1 Then
                    If CheckFileType(sTr) = False Then
                        Return False
                    End If
                End If
                Index += 1
                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = Index.ToString & " code(s) analyzed."))
            End While
            Me.Invoke(New MethodInvoker(Sub() ProgressBar1.Minimum = 0))
            ' The maximum equals the number of data lines, and the second pass advances the bar
            ' once per data line, so it ends exactly full.
            Me.Invoke(New MethodInvoker(Sub() ProgressBar1.Maximum = Index))

            mStream.Close()
            mStream.Dispose()

            ' Reopened to start again from the header for the saving pass.
            mStream = New System.IO.StreamReader(Me.TxFilePath.Text)

            Index = -1

            Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Adding Codes, please wait ..."))

            While Not mStream.EndOfStream
                ' Cancellation is only seen here, between lines, so a line already being saved
                ' completes first.
                If bw.CancellationPending Then
                    Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Operation cancelled."))
                    Exit While
                Else
                    sTr = mStream.ReadLine()
                    ' The header is skipped here without being checked again; after it, Index
                    ' counts only successful saves.
                    If Index = -1 Then
                        Index += 1
                    Else
                        If SelVal = Main.CN_IMPORT_PROCEDURE_CODES_1 Then
                            If SaveProcCode(sTr) Then

                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper

                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        ElseIf SelVal = Main.CN_IMPORT_MODIFIER_CODES_2 Then
                            If SaveModifier(sTr) Then
                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper
                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        ElseIf SelVal = Main.CN_IMPORT_UB_REVS_3 Then
                            If SaveUBRevs(sTr) Then
                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper
                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        ElseIf SelVal = Main.CN_IMPORT_HPPS_CODES_4 Then
                            If SaveUBCodes(sTr) Then
                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper
                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        ElseIf SelVal = Main.CN_IMPORT_OCCUR_5 Then
                            If SaveOccur(sTr) Then
                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper
                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        ElseIf SelVal = Main.CN_IMPORT_PATCOND_6 Then
                            If SavePatCond(sTr) Then
                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper
                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        ElseIf SelVal = Main.CN_IMPORT_PROCEDURE_CODES2_7 Then
                            If SaveProcCode2(sTr) Then
                                Dim code As String = sTr.Split("|")(0).Trim.ToUpper
                                Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = "Code : " & code & " added successfully."))
                                Index += 1
                            End If
                        End If
                        ' Advanced for every data line whether or not it was saved, unlike Index.
                        ' Example: with 3 data lines and one duplicate, the bar reaches 3 and the
                        ' status reads 2 added.
                        Me.Invoke(New MethodInvoker(Sub() ProgressBar1.Value += 1))
                    End If
                End If
            End While
            mStream.Close()
            Me.Invoke(New MethodInvoker(Sub() ProgressBar1.Value = 0))
            ' After a cancel the status keeps "Operation cancelled." instead of the total.
            If Not bw.CancellationPending Then Me.Invoke(New MethodInvoker(Sub() LbStatus.Text = Index.ToString & " code(s) added successfully."))
        Catch ex As Exception
            Me.Invoke(New MethodInvoker(AddressOf Enableform))
            MsgBox(ex.Message)
        Finally
            If mStream IsNot Nothing Then mStream.Close()
            Me.Invoke(New MethodInvoker(AddressOf Enableform))
        End Try

        Me.Invoke(New MethodInvoker(AddressOf Enableform))
    End Function

    ''' <summary>
    ''' Expects "code|name". A line with no pipe makes temp(1) throw, which LoadData's Catch
    ''' reports. Returns True whenever a row is handed to SaveRowById.
    ''' </summary>
    Private Function SaveProcCode(ByVal line As String) As Boolean
        Dim temp() As String = line.Split("|")
        Dim tmpCode As String = temp(0).ToString.Trim.ToUpper
        Dim tmpName As String = temp(1).ToString.Trim

        If tmpCode.Length = 0 Then Return False

        ' Duplicates are matched on the trimmed, uppercased code, and the value is escaped with
        ' MySqlHelper.EscapeString before it goes into the SQL text.
        If Main.DM.GetData("SELECT ID FROM PROCCODE WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "'").Count > 0 Then Return False

        Dim drEntry As DataRow = Main.DM.ProcCode.GetNewRow()

        drEntry("CODE") = tmpCode
        drEntry("NAME") = tmpName
        drEntry("UNIT") = 1
        drEntry("COST") = 0D
        drEntry("DOLLARS") = 0D

        Main.DM.ProcCode.SaveRowById(drEntry, 0)

        Return True
    End Function

    ''' <summary>
    ''' Expects exactly four fields, "code|name|scut|fee". Any other count shows a message for that
    ''' line and the loop moves on, so several bad lines give several message boxes.
    ''' </summary>
    Private Function SaveProcCode2(ByVal line As String) As Boolean
        Dim temp() As String = line.Split("|")

        If temp.Length <> 4 Then
            MsgBox("File in not in correct format")
            Return False
        End If

        Dim tmpCode As String = temp(0).ToString.Trim.ToUpper
        Dim tmpName As String = temp(1).ToString.Trim
        Dim tmpScut As String = temp(2).ToString.Trim
        Dim tmpFee As String = temp(3).ToString.Trim

        If tmpCode.Length = 0 Then Return False

        ' A duplicate here is the code plus scut pair, so the same code with a different scut is
        ' still added.
        If Main.DM.GetData("SELECT ID FROM PROCCODE WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "' and upper(trim(scut)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpScut.ToUpper.Trim) & "'").Count > 0 Then Return False

        Dim drEntry As DataRow = Main.DM.ProcCode.GetNewRow()

        drEntry("CODE") = tmpCode
        drEntry("NAME") = tmpName
        drEntry("UNIT") = 1
        drEntry("COST") = 0D
        ' CDec parses with the current culture; a non-numeric fee throws and ends the import
        ' through LoadData's Catch. The fee is stored both as DOLLARS and as ACTCOST.
        drEntry("DOLLARS") = CDec(tmpFee)
        drEntry("ACTCOST") = CDec(tmpFee)
        drEntry("ISDOLLARS") = True
        drEntry("SCUT") = tmpScut.Trim

        Main.DM.ProcCode.SaveRowById(drEntry, 0)

        Return True
    End Function

    ''' <summary>
    ''' Same "code|name" layout and duplicate rule as SaveProcCode. Both adjustment fields start at
    ''' zero.
    ''' </summary>
    Private Function SaveModifier(ByVal line As String) As Boolean
        Dim temp() As String = line.Split("|")
        Dim tmpCode As String = temp(0).ToString.Trim.ToUpper
        Dim tmpName As String = temp(1).ToString.Trim

        If tmpCode.Length = 0 Then Return False

        If Main.DM.GetData("SELECT ID FROM modifier WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "'").Count > 0 Then Return False

        Dim drEntry As DataRow = Main.DM.Modifier.GetNewRow()

        drEntry("CODE") = tmpCode
        drEntry("NAME") = tmpName
        drEntry("UNITADJ") = 0D
        drEntry("UNITADJPER") = 0D

        Main.DM.Modifier.SaveRowById(drEntry, 0)

        Return True
    End Function

    ''' <summary>
    ''' Saves through the typed drUBRev row and SaveRow rather than a DataRow, after the same
    ''' duplicate check on the code.
    ''' </summary>
    Private Function SaveUBRevs(ByVal line As String) As Boolean
        Dim temp() As String = line.Split("|")
        Dim tmpCode As String = temp(0).ToString.Trim.ToUpper
        Dim tmpName As String = temp(1).ToString.Trim


        If tmpCode.Length = 0 Then Return False

        If Main.DM.GetData("SELECT ID FROM UBREVS WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "'").Count > 0 Then Return False

        Dim dr As New arUbRevs.drUBRev
        dr.Name = tmpName
        dr.Code = tmpCode
        Main.DM.UBRevs.SaveRow(dr)

        Return True
    End Function

    ''' <summary>
    ''' The whole trimmed line is the code, with no pipe split, so any extra fields on the line
    ''' become part of the stored code.
    ''' </summary>
    Private Function SaveUBCodes(ByVal line As String) As Boolean
        Dim tmpCode As String = line.Trim.ToUpper

        If tmpCode.Length = 0 Then Return False

        If Main.DM.GetData("SELECT ID FROM ubcodes WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "'").Count > 0 Then Return False

        Dim dr As New arUbCodes.drUBCode
        dr.Code = tmpCode
        dr.Units = 1

        Main.DM.UBCodes.SaveUbCode(dr)

        Return True
    End Function

    ''' <summary>
    ''' Unlike the earlier routines, the result of SaveRowById is checked: a negative return counts
    ''' as not added.
    ''' </summary>
    Private Function SaveOccur(ByVal line As String) As Boolean
        Dim temp() As String = line.Split("|")
        Dim tmpCode As String = temp(0).ToString.Trim.ToUpper
        Dim tmpName As String = temp(1).ToString.Trim


        If tmpCode.Length = 0 Then Return False

        If Main.DM.GetData("SELECT ID FROM OCCUR WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "'").Count > 0 Then Return False

        Dim drEntry As DataRow = Main.DM.Occur.GetNewRow()

        drEntry("CODE") = tmpCode
        drEntry("NAME") = tmpName

        Dim op As Integer = Main.DM.Occur.SaveRowById(drEntry, 0)

        If op < 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same pattern as SaveOccur: "code|name", a duplicate check on the code, and success only when
    ''' SaveRowById returns a non-negative value.
    ''' </summary>
    Private Function SavePatCond(ByVal line As String) As Boolean
        Dim temp() As String = line.Split("|")
        Dim tmpCode As String = temp(0).ToString.Trim.ToUpper
        Dim tmpName As String = temp(1).ToString.Trim


        If tmpCode.Length = 0 Then Return False

        If Main.DM.GetData("SELECT ID FROM PATCOND WHERE trim(upper(code)) = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(tmpCode) & "'").Count > 0 Then Return False

        Dim drEntry As DataRow = Main.DM.PatCond.GetNewRow()

        drEntry("CODE") = tmpCode
        drEntry("NAME") = tmpName

        Dim op As Integer = Main.DM.PatCond.SaveRowById(drEntry, 0)

        If op < 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The Boolean returned by LoadData is ignored here, and the worker's completion is not handled
    ''' in this class; LoadData re-enables the form itself.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        LoadData()
    End Sub

    ''' <summary>
    ''' Locks the inputs during an import and leaves only Stop available; called from the worker
    ''' through Invoke.
    ''' </summary>
    Private Sub Disableform()
        Me.cmImportDataTypes.Enabled = False
        Me.TxFilePath.Enabled = False
        Me.BtStartImport.Enabled = False
        Me.BtBrowse.Enabled = False
        Me.BtStopImport.Enabled = True
    End Sub

    Private Sub Enableform()
        Me.cmImportDataTypes.Enabled = True
        Me.TxFilePath.Enabled = True
        Me.BtStartImport.Enabled = True
        Me.BtBrowse.Enabled = True
        Me.BtStopImport.Enabled = False
    End Sub
    Private Sub BtBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtBrowse.Click
        Dim SelFile As System.Windows.Forms.OpenFileDialog
        SelFile = New System.Windows.Forms.OpenFileDialog
        ' The filter only limits the dialog's listing; LoadData reads the file as pipe-delimited
        ' lines.
        SelFile.Filter = "*.CSV | *.CSV"
        If SelFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.TxFilePath.Text = SelFile.FileName.ToString()

            Me.BtStartImport.Enabled = True

        End If
    End Sub

    Private Sub BtStartImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtStartImport.Click

        ' bw.IsBusy can still be true here after Stop, because Stop re-enables this button before
        ' the worker has reached its next cancellation check.
        If bw.IsBusy <> True Then

            bw.RunWorkerAsync()
            Me.BtStopImport.Enabled = True
            ' Restores the flag that BtCancelImport_Click clears, so Stop works for this run.
            Me.bw.WorkerSupportsCancellation = True

        Else
            Enableform()
            MsgBox("Please wait until current operation is completed")
        End If
    End Sub

    Private Sub BtCancelImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtStopImport.Click
        If bw.WorkerSupportsCancellation Then
            ' CancelAsync only sets CancellationPending; LoadData sees it at its next line.
            ' Clearing WorkerSupportsCancellation afterwards turns further clicks into no-ops
            ' until the next Start.
            bw.CancelAsync()
            Me.bw.WorkerSupportsCancellation = False
            Me.BtStopImport.Enabled = False
            ' The controls come back at once, even while the worker may still be finishing its
            ' current line.
            Enableform()
        End If
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        If IsValid() = False Then
            MsgBox("Operation is in progress, please wait until it is completed, or hit cancel import to abort")
            Exit Sub
        End If
        ' Closing is only reached when no import is running.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


End Class
