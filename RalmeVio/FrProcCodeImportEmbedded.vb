Partial Public Class FrProcCodeImportEmbedded
    Inherits bsFormCloseOnly

    Private dt As DataTable
    Friend ImportedCount As Integer = 0
    Friend SkippedCount As Integer = 0
    Friend FirstImportedId As Integer = 0
    Private SelectedImportRows As List(Of DataRow)

    Public Sub New()

        Me.InitializeComponent()

        ' UNIT and ISANESTHESIA are not shown in the grid, but they are carried through to the
        ' save.
        dt = New DataTable("CODES")

        dt.Columns.Add("_SELECT", GetType(Boolean))
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")
        dt.Columns.Add("UNIT", GetType(Decimal))
        dt.Columns.Add("ISANESTHESIA", GetType(Boolean))

        Grid1.TabIndex = 1
        Grid1.ReadOnly = False
        Grid1.CaptionVisible = False
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = False

        Dim I As New bsDataGrid.bsBrowseInfo
        I.AddBoolColumn("_SELECT", "", 20, 20, False)
        I.AddTextColumn("CODE", "Code", 70)
        I.AddTextColumn("NAME", "Name", 400)
        Grid1.TableStyles(0).MappingName = dt.TableName
        Grid1.InitializeColumns(I)
        bw.WorkerSupportsCancellation = True
    End Sub


    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        CloseForm()
    End Sub

    Private Sub CloseForm()
        ' While the worker runs, closing only asks for cancellation. The form closes from
        ' RunWorkerCompleted.
        If bw.IsBusy Then
            If MsgBox("Import process still in progress, do you want to cancel current operation?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bw.CancelAsync()
            End If
            Return
        End If
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        SelectedImportRows = GetSelectedImportRows()
        If (SelectedImportRows.Count = 0) Then
            MsgBox("No Codes Selected")
            Return
        End If
        ImportedCount = 0
        SkippedCount = 0
        FirstImportedId = 0
        BtOK.Enabled = False
        Grid1.Enabled = False
        BtClose.Text = "Cancel"
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = SelectedImportRows.Count
        bw.WorkerSupportsCancellation = True
        bw.RunWorkerAsync()
    End Sub

    Protected Overrides Function IsValid() As Boolean
        If bw.IsBusy Then
            Return False
        Else
            Return True
        End If
    End Function

#Region " LOADING DATA... "

    Private Sub CmCodeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmCodeType.SelectedIndexChanged
        ' The table is cleared first so rows from the previous group are not mixed in.
        dt.Rows.Clear()
        LoadData(CmCodeType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Each index matches the order of the CmCodeType items, so reorder both together. Any other
    ''' index loads nothing.
    ''' </summary>
    Private Sub LoadData(indx As Integer)
        Select Case indx
            Case 0
                LoadCodesFile("RalmeVio.ALLCODES.CSV")
            Case 1
                LoadCodesFile("RalmeVio.ANESTHESIOLOGIST.CSV")
            Case 2
                LoadCodesFile("RalmeVio.Chiropractic.csv")
            Case 3
                LoadCodesFile("RalmeVio.DME.csv")
            Case 4
                LoadCodesFile("RalmeVio.MentalHealth.csv")
            Case 5
                LoadCodesFile("RalmeVio.Ophthalmologist.csv")
            Case 6
                LoadCodesFile("RalmeVio.PhysicalTherapy.csv")
            Case 7
                LoadCodesFile("RalmeVio.Podiatrist.csv")
            Case 8
                LoadCodesFile("RalmeVio.Surgery.csv")
        End Select
    End Sub

    Private Sub LoadCodesFile(file As String)
        Me.Cursor = Cursors.WaitCursor

        Dim ln As String

        Dim asmbl As System.Reflection.Assembly
        asmbl = GetType(FrMain).Assembly
        ' Resources are read from FrMain's assembly, and the names must match the embedded names
        ' exactly.
        Using textStream As New System.IO.StreamReader(asmbl.GetManifestResourceStream(file))
            Do While textStream.EndOfStream = False
                ln = textStream.ReadLine()
                DecodeProcCodeLine(ln)
            Loop

        End Using

        Grid1.DataSource = dt.DefaultView

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DecodeProcCodeLine(line As String)
        Dim S() As String = line.Split("|"c)
        Dim CodeValue As String = S(0).ToString.Trim.ToUpper
        Dim NameValue As String = S(1).ToString.Trim
        Dim UnitValue As Decimal = 1
        Dim AnestesiValue As Boolean = False
        If (CodeValue.Length = 0) Then Return
        ' A third field marks the code as anesthesia and holds its unit. "A1|Name|5" gives unit 5
        ' and anesthesia True, "A1|Name" keeps unit 1 and False. If the third field does not
        ' parse, TryParse leaves the unit at 0.
        If (S.Length > 2) Then
            Decimal.TryParse(S(2).ToString.Trim, UnitValue)
            AnestesiValue = True
        End If

        Dim r As DataRow
        r = dt.NewRow
        r("_SELECT") = False
        r("CODE") = CodeValue
        r("NAME") = NameValue
        r("UNIT") = UnitValue
        r("ISANESTHESIA") = AnestesiValue
        dt.Rows.Add(r)
    End Sub

    Private Function SaveProcCode(code As String, name As String, Optional IsIgnoreCheck As Boolean = False, Optional unit As Decimal = 1, Optional isAnesthesia As Boolean = False) As Boolean

        ' The existing code is trimmed and upper-cased so it matches the form DecodeProcCodeLine
        ' stores. Backslashes and quotes are doubled so the code fits inside the SQL literal.
        ' Passing IsIgnoreCheck as True saves without looking for a duplicate.
        If ((Not IsIgnoreCheck) AndAlso (Main.DM.GetData("SELECT ID FROM PROCCODE WHERE trim(upper(code)) = '" & code.Replace("\", "\\").Replace("'", "''") & "'").Count > 0)) Then
            SkippedCount += 1
            Return False
        End If

        Dim R As DataRow = Main.DM.ProcCode.GetNewRow
        R("CODE") = code
        R("NAME") = name
        R("UNIT") = unit
        R("COST") = 0D
        R("DOLLARS") = 0D
        R("ISANESTHESIA") = isAnesthesia

        Dim id As Integer = Main.DM.ProcCode.SaveRowById(R, 0)
        ' This keeps the id of the first row saved in this run, because BtOK_Click resets it to 0
        ' first.
        If (FirstImportedId = 0) Then FirstImportedId = id
        ImportedCount += 1
        Me.Invoke(New MethodInvoker(Sub() ProgressBar1.Value += 1))
        Return True

    End Function

    Private Function GetSelectedImportRows() As List(Of DataRow)
        Dim ret As New List(Of DataRow)
        Try
            ' This commits a checkbox edit still pending in the grid, so a box just clicked is
            ' counted.
            BindingContext(Grid1.DataSource).EndCurrentEdit()
        Catch
        End Try
        Dim dr As DataRow
        For Each dr In dt.Rows
            ' Fields of deleted rows cannot be read, so those rows are passed over.
            If dr.RowState = DataRowState.Deleted Then Continue For
            If dr.IsNull("_SELECT") = False AndAlso CBool(dr("_SELECT")) = True Then ret.Add(dr)
        Next
        Return ret
    End Function

#End Region

    Private Sub BtCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        If (Grid1 IsNot Nothing) AndAlso (Grid1.DataSource IsNot Nothing) Then
            Grid1.CheckAll()
        End If
    End Sub


    Private WithEvents bw As New System.ComponentModel.BackgroundWorker


    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        SaveProcCode()
    End Sub

    Private Sub SaveProcCode()
        If (SelectedImportRows Is Nothing) Then SelectedImportRows = GetSelectedImportRows()

        For Each drw As DataRow In SelectedImportRows
            ' Cancellation is checked only between rows, so a row already being saved still
            ' finishes. RunWorkerCompleted then reports the counts reached so far.
            If (bw.CancellationPending) Then Return
            SaveProcCode(drw("CODE").ToString, drw("NAME").ToString, False, CDec(drw("UNIT")), CBool(drw("ISANESTHESIA")))
        Next
    End Sub

    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        ' OK also after an error, so that FrProcCode shows the codes saved before it.
        If (e.Error IsNot Nothing) Then
            MsgBox("Import did not complete: " & e.Error.Message & vbCr & ImportedCount.ToString & " procedure code(s) imported." & vbCr & SkippedCount.ToString & " duplicate code(s) skipped.", Main.CStl(MsgBoxStyle.Critical), "Procedure Codes Import")
        Else
            MsgBox(ImportedCount.ToString & " procedure code(s) imported." & vbCr & SkippedCount.ToString & " duplicate code(s) skipped.", Main.CStl(MsgBoxStyle.Information), "Procedure Codes Import")
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub


End Class
