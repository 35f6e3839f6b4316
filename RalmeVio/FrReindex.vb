' Runs a four-stage maintenance pass over every table listed in the grid: check each table's
' structure, apply structure changes, check data, and rebuild indexes, then write the data version
' into SYSINFO. Run chains the steps. Step1 must succeed before Step2 runs, and whether data
' checking or reindexing comes first depends on whether the schema currently has any indexes. Each
' step walks dvTableList row by row, highlighting the grid row, calling a per-table routine with
' the row position, and refreshing the UI and progress bar between tables. Every loop stops at the
' first table that fails, and lnCurStep holds the running step number until the step ends.
Imports System.ComponentModel
Public Class FrReindex
    Inherits bsFormRf

    ''' <summary>
    ''' Table list sorted by TABLENAME in GridInit; the row positions passed to DS.ModiStruOneTable,
    ''' DS.CheckDataOneTable and ReIndex are positions in this sorted view.
    ''' </summary>
    Dim dvTableList As DataView
    ''' <summary>
    ''' Number of the step now running, 1 to 4, or 0 when no step is active.
    ''' </summary>
    Dim lnCurStep As Integer
    ''' <summary>
    ''' Set to True when Step1 finishes, whether or not a table failed.
    ''' </summary>
    Dim IsTablesChecked As Boolean
    ''' <summary>
    ''' Configured in New to report progress and accept cancellation; its DoWork handler runs the
    ''' same Run sequence as the Ok button.
    ''' </summary>
    Public WithEvents bgw As BackgroundWorker = New BackgroundWorker
    Dim lnDelayEnd As Integer

    Public Sub New()

        InitializeComponent()

        ' InitializeComponent has already run, so FormNew below can touch the controls it sets up.
        bgw.WorkerReportsProgress = True
        bgw.WorkerSupportsCancellation = True
        FormNew()

    End Sub
    Private Sub FormNew()

        ShowFormErrorMessages = True

        ' All four step pictures start with the idle image; each step swaps its own picture to the
        ' running image and then to the finished image.
        PcStep1.Image = IC.BtReind1_A
        PcStep2.Image = IC.BtReind1_A
        PcStep3.Image = IC.BtReind1_A
        PcStep4.Image = IC.BtReind1_A

        lnCurStep = 0
        IsTablesChecked = False
        lnDelayEnd = 500

        Me.Text = C_MED + ": Reindex and check data"
        HideStatusBar()


        ' In IsReindex mode the user cannot change these options, so BtOk_Click copies whatever
        ' checked state they already have.
        If IsReindex Then
            ChFullCheck.Enabled = False
            ChShutdown.Enabled = False
        End If

        GridInit()
        Grid1.ResizeColumns()

        Me.FormBorderStyle = FormBorderStyle.FixedDialog


        ' The icon is read from the resource set tied to this form's type, under the key
        ' "$this.Icon".
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrReindex))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

    End Sub
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        If (Not bgw Is Nothing) And IsUser Then
            BtOk.Enabled = True
        Else
            BtOk.Enabled = True
        End If

    End Sub


    'Start
    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click

        ShowFormErrorMessages = True
        ' The shutdown box sets both shutdown flags, and the full-check choice is stored in DS
        ' before Run starts any step.
        IsShutDownStart = ChShutdown.Checked
        IsShutDownAfterReindex = ChShutdown.Checked
        DS.IsFullCheckData = ChFullCheck.Checked
        BtClose.Enabled = False
        Run()

    End Sub
    'Close
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click

        ' The connection is closed before the dialog returns Cancel, so cancelling leaves no
        ' connection open.
        DM.CloseConnection()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub ChFullCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChFullCheck.Click

        ' The click handler flips the checked state itself.
        If ChFullCheck.Checked = True Then
            ChFullCheck.Checked = False
        Else
            ChFullCheck.Checked = True
        End If

    End Sub
    Private Sub ChShutdown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChShutdown.Click

        If ChShutdown.Checked = True Then
            ChShutdown.Checked = False
        Else
            ChShutdown.Checked = True
        End If

    End Sub

    'Check Tables Structure
    Private Function Step1() As Boolean

        ' Step1 checks each table with DS.CheckOneTable and returns False if any check failed. Ok
        ' is re-enabled even after a failure, while Close stays disabled.
        If oFrMain IsNot Nothing Then oFrMain.ListErrorMessagesClear()

        TD.Hide()

        BtOk.Enabled = False
        BtClose.Enabled = False

        SetCursorWait()
        ShowStatusBar("Checking structure, Please wait...")

        FormRefresh()

        lnCurStep = 1
        PcStep1.Image = IC.BtReind2_A
        LbStep1.Font = FN.FnMsSansSerif825Bold

        Dim lnRow As Integer
        Dim lnTotalRows As Integer
        Dim llRes As Boolean
        Dim llErrorExists As Boolean = False

        ' The row count comes from the underlying table, while rows are read through the sorted
        ' view by position.
        lnTotalRows = dvTableList.Table.Rows.Count

        WaitDelete()

        For lnRow = 0 To lnTotalRows - 1

            ' Unselecting the previous row keeps only the current table highlighted as the loop
            ' advances.
            If lnRow > 0 Then
                Grid1.UnSelect(lnRow - 1)
            End If

            Grid1.Select(lnRow)
            Grid1.ScrollToRow(lnRow)

            FormRefresh()

            llRes = DS.CheckOneTable(dvTableList(lnRow).Row("TABLENAME"))

            If Not llRes Then
                llErrorExists = True
                Exit For
            End If

            ' With 3 tables the calls are (0,2), (1,2), (2,2), so the bar reaches full on the last
            ' table; with one table it is (0,0).
            ProgBarRefresh(lnRow, lnTotalRows - 1)

        Next

        PcStep1.Image = IC.BtReind3_A
        LbStep1.Font = FN.FnMsSansSerif825

        lnCurStep = 0
        IsTablesChecked = True

        BtOk.Enabled = True

        SetCursorDefault()
        HideStatusBar()

        If llErrorExists Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Step2 applies structure changes to each table through DS.ModiStruOneTable, passing this
    ''' form. Before the loop it records in shared flags whether INSURDETAILS and PATIENT2 exist.
    ''' The loop exits on the first failure, so lnError ends as 0 or 1, and the step returns True
    ''' only when it is 0.
    ''' </summary>
    Private Function Step2() As Boolean

        BtOk.Enabled = False
        BtClose.Enabled = False

        SetCursorWait()
        ShowStatusBar("Changes in structure, Please wait...")

        FormRefresh()

        Dim lnRow As Integer
        Dim lnError As Integer = 0
        Dim lnTotalRows As Integer
        Dim llRes As Boolean
        Dim lcStatus As String


        lnCurStep = 2
        PcStep2.Image = IC.BtReind2_A
        LbStep2.Font = FN.FnMsSansSerif825Bold

        lnTotalRows = dvTableList.Table.Rows.Count

        IsTableInsurDetailsExist = DS.CheckIfTableExists("INSURDETAILS", False)

        IsTablePatient2Exist = DS.CheckIfTableExists("PATIENT2", False)

        'modify local tables
        For lnRow = 0 To lnTotalRows - 1

            If lnRow > 0 Then
                Grid1.UnSelect(lnRow - 1)
            End If

            Grid1.Select(lnRow)
            Grid1.ScrollToRow(lnRow)

            FormRefresh()

            ' STATUS is read before the table is modified; a table that was not "OK" but changed
            ' successfully sets IsNeedReRun, unless the form runs in IsReindex mode.
            lcStatus = CStr(dvTableList(lnRow).Row("STATUS")).Trim

            llRes = DS.ModiStruOneTable(lnRow, Me)

            If Not llRes Then
                lnError = lnError + 1
                Exit For
            Else
                If lcStatus <> "OK" Then
                    If Not IsReindex Then
                        IsNeedReRun = True
                    End If
                End If
            End If

            ProgBarRefresh(lnRow, lnTotalRows - 1)

        Next

        PcStep2.Image = IC.BtReind3_A
        LbStep2.Font = FN.FnMsSansSerif825

        lnCurStep = 0

        BtOk.Enabled = True
        BtClose.Enabled = True

        SetCursorDefault()
        HideStatusBar()

        If lnError = 0 Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Step3 clears nulls through DM.ClearNulls and then runs DS.CheckDataOneTable on each table,
    ''' writing START, END or EXCEPTION lines to the reindex log for every table. Buttons are
    ''' re-enabled here only on failure, because on success Run goes on to the next step or closes
    ''' the form.
    ''' </summary>
    Private Function Step3() As Boolean

        'Close the connection as any DataSet might use this connection so the reindex will try to create the index and hobe without any lock
        'On the other hand if a DataSet open, the index created can fail
        DM.CloseConnection()

        BtOk.Enabled = False
        BtClose.Enabled = False

        SetCursorWait()
        ShowStatusBar("Please wait, checking data...")

        FormRefresh()

        lnCurStep = 3
        PcStep3.Image = IC.BtReind2_A
        LbStep3.Font = FN.FnMsSansSerif825Bold

        DM.ClearNulls()

        Dim llRes As Boolean = True
        Dim lnRow As Integer
        Dim lnTotalRows As Integer

        lnTotalRows = dvTableList.Table.Rows.Count

        For lnRow = 0 To lnTotalRows - 1

            If lnRow > 0 Then
                Grid1.UnSelect(lnRow - 1)
            End If

            Grid1.Select(lnRow)
            Grid1.ScrollToRow(lnRow)

            FormRefresh()

            'modify local tables
            DS.ReindexLog("CHECKDATA-START table=" & CStr(dvTableList(lnRow).Row("TABLENAME")).Trim & " index=" & lnRow.ToString & " of " & lnTotalRows.ToString)
            ' An exception is logged with its full text and then handled like a False result;
            ' "success=True" is logged only for a table that passed.
            Try
                If Not DS.CheckDataOneTable(lnRow, Me) Then
                    DS.ReindexLog("CHECKDATA-END table=" & CStr(dvTableList(lnRow).Row("TABLENAME")).Trim & " success=False")
                    llRes = False
                    Exit For
                End If
            Catch ex As Exception
                DS.ReindexLog("CHECKDATA-EXCEPTION table=" & CStr(dvTableList(lnRow).Row("TABLENAME")).Trim & " exception=" & ex.ToString)
                llRes = False
                Exit For
            End Try
            DS.ReindexLog("CHECKDATA-END table=" & CStr(dvTableList(lnRow).Row("TABLENAME")).Trim & " success=True")

            ProgBarRefresh(lnRow, lnTotalRows - 1)

            FormRefresh()
        Next

        ' Table locks are released whether the loop completed or stopped early.
        DM.RecordUnLockAllTables()

        PcStep3.Image = IC.BtReind3_A
        LbStep3.Font = FN.FnMsSansSerif825

        lnCurStep = 0

        SetCursorDefault()
        HideStatusBar()

        If Not llRes Then
            BtOk.Enabled = True
            BtClose.Enabled = True
        End If

        Return llRes

    End Function

    ''' <summary>
    ''' Step4 rebuilds indexes through a ReIndex object built over the same view, one table per row
    ''' position, and stops at the first failure.
    ''' </summary>
    Private Function Step4() As Boolean

        'Close the connection as any DataSet might use this connection so the reindex will try to create the index and hobe without any lock
        'On the other hand if a DataSet open, the index created can fail
        DM.CloseConnection()

        BtOk.Enabled = False
        BtClose.Enabled = False

        SetCursorWait()
        ShowStatusBar("Please wait, reindex data...")

        FormRefresh()

        lnCurStep = 4
        PcStep4.Image = IC.BtReind2_A
        LbStep4.Font = FN.FnMsSansSerif825Bold

        Dim llRes As Boolean = True
        ' ReIndex receives the same sorted view, so the row position lnRow names the same table in
        ' both.
        Dim oReIndex As New ReIndex(dvTableList)
        Dim lnRow As Integer
        Dim lnTotalRows As Integer

        lnTotalRows = dvTableList.Table.Rows.Count

        For lnRow = 0 To lnTotalRows - 1

            If lnRow > 0 Then
                Grid1.UnSelect(lnRow - 1)
            End If

            Grid1.Select(lnRow)
            Grid1.ScrollToRow(lnRow)

            FormRefresh()

            'modify local tables
            If Not oReIndex.ReindexOneTable(lnRow) Then

                llRes = False
                Exit For

            End If

            ProgBarRefresh(lnRow, lnTotalRows - 1)

            FormRefresh()

        Next

        'Update version
        ShowStatusBar("Please wait, update Ids...")
        If llRes Then
            ' DATAVER is written only when every table reindexed; a Nothing version becomes an
            ' empty string, and EscapeString escapes quotes before the value is joined into the
            ' SQL text.
            DM.Execute("update SYSINFO set DATAVER='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(pcVersion, "")) & "'")
        End If

        ' Recalculation of the latest keys runs whether or not the reindex succeeded.
        DS.CalcLatestPKEY()


        PcStep4.Image = IC.BtReind3_A
        LbStep4.Font = FN.FnMsSansSerif825

        lnCurStep = 0

        BtClose.Enabled = True

        SetCursorDefault()
        HideStatusBar()

        Return llRes

    End Function

    Protected Sub GridInit()

        ' Headers are hidden and the table style is mapped to "TABLESLIST", so only the name and
        ' status columns show.
        Grid1.TableStyles(0).ColumnHeadersVisible = False

        Grid1.CaptionVisible = False
        Grid1.TableStyles(0).MappingName = "TABLESLIST"
        Grid1.AddTextColumn("TABLENAME", "Table", 80)
        Grid1.AddTextColumn("STATUS", "Status", 1, 1000)

        dvTableList = DS.GetDataViewTablesList()
        ' Sorting by name makes the grid order match the order in which every step walks the rows.
        dvTableList.Sort = "[TABLENAME]"
        Grid1.DataSource = dvTableList

    End Sub

    Sub ShowStatusBar(ByVal lStr As String)

    End Sub

    Sub HideStatusBar()

    End Sub

    'Refresh
    Sub FormRefresh()

        ' The steps run on the calling thread in long loops, so this repaints the grid, labels and
        ' pictures and then runs DoEvents to show progress and process pending window messages
        ' between tables.
        Grid1.Update()
        LbStatus.Refresh()
        Label1.Refresh()
        LbStep1.Refresh()
        LbStep2.Refresh()
        LbStep3.Refresh()
        LbStep4.Refresh()
        PcStep1.Refresh()
        PcStep2.Refresh()
        PcStep3.Refresh()
        PcStep4.Refresh()

        Me.Refresh()
        Windows.Forms.Application.DoEvents()

    End Sub

    Sub ProgBarRefresh(ByVal value As Integer, ByVal max As Integer)
        ' Maximum is set before Value so Value never exceeds the bar's range; for row 4 of 10
        ' tables, Maximum becomes 9 and Value 4.
        ProgressBar.Maximum = max
        ProgressBar.Value = value
    End Sub

    Private Sub SetCursorWait()
    End Sub
    Private Sub SetCursorDefault()
    End Sub

    Public Sub SetCheckingDataStatus(message As String)
        ' Invalidate only schedules a repaint; the new text appears when the next FormRefresh
        ' processes pending messages.
        lbCheckingDataStatus.Text = message
        lbCheckingDataStatus.Invalidate()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub Run()

        ' A failed Step1 closes the form at once. After a successful Step2, the number of index
        ' entries in information_schema.statistics for DbName decides the order: with none, Step4
        ' runs before Step3; otherwise Step3 runs before Step4. Failures show CS_ERRORTRYAGAIN.
        Dim lnCountIndexes As Integer

        If Not Step1() Then
            Me.Close()
            Return
        End If


        BtOk.Text = "&Run"

        BtOk.Focus()
        BtOk.Enabled = False
        'Check  structure
        If Step2() Then
            '2-May-2018 - Check data MUST BE EXECUTED AFTER REINDEX BECAUSE THERE ARE MANY DUPLICATED RECORDS IN THE DATABASE AND IS IMPOSSIBLE CREATE INDICES

            '16-May-2018 - Optimization. Check if al indexes exist.If not, execute the data check, reindex, data check
            'Only execute the full data check AFTER ALL REINDEX
            lnCountIndexes = DM.GetDataFieldInt(String.Format("select count(*) from information_schema.statistics where UPPER(table_schema) = '{0}'", MySql.Data.MySqlClient.MySqlHelper.EscapeString(DbName.ToUpper)))

            ' A schema with no indexes returns 0 here, so indexes are built first and the data
            ' check runs afterward; that path closes the form with OK whatever Step3 returns.
            If lnCountIndexes = 0 Then
                If Step4() Then
                    Step3()
                    'Finished   
                    BtClose.Enabled = False
                    Me.Refresh()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    DM.CloseConnection()
                    Me.Close()
                Else
                    MsgBox(CS_ERRORTRYAGAIN, MsgBoxStyle.Critical, "ReIndex Error")
                End If
            Else
                'check data
                If Step3() Then
                    If Step4() Then

                        'Finished
                        BtClose.Enabled = False
                        Me.Refresh()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        DM.CloseConnection()
                        Me.Close()
                    Else
                        MsgBox(CS_ERRORTRYAGAIN, MsgBoxStyle.Critical, "ReIndex Error")
                    End If
                Else
                    MsgBox(CS_ERRORTRYAGAIN, MsgBoxStyle.Critical, "Check data Error")
                End If
            End If
            DM.CloseConnection()
        Else
            ' When IsIgnoreWarning is set, a failed structure step returns without a message.
            If Not IsIgnoreWarning Then
                MsgBox(CS_ERRORTRYAGAIN, MsgBoxStyle.Critical, "Check structure")
            End If
        End If
        DM.CloseConnection()

    End Sub

    Private Sub bgw_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bgw.DoWork

        ' Runs the same step sequence as the Ok button.
        Run()
    End Sub


    Private Sub bgw_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        ' Cancellation or an error leaves the dialog result as Cancel with a message, and only a
        ' clean finish returns OK and closes the form.
        If e.Cancelled Then
            ' Operation was canceled  
            Me.DialogResult = DialogResult.Cancel
            MessageBox.Show("Operation was canceled")
        ElseIf e.Error IsNot Nothing Then
            'There was an error  
            Me.DialogResult = DialogResult.Cancel
            MessageBox.Show(String.Format("An error occurred: {0}", e.Error.Message))
        Else
            'Operation completed successfully  
            Me.DialogResult = DialogResult.OK
            Me.Cursor = Cursors.Default
            BtOk.Enabled = False
            BtClose.Enabled = True
            DM.CloseConnection()
            Me.Close()
        End If
    End Sub

End Class
