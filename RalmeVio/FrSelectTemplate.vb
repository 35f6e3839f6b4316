''' <summary>
''' Lists the .TXT files (in any case) of the templates folder, previews the selected one and, on
''' OK, opens the note editor for the patient with that template.
''' </summary>
Public Class FrSelectTemplate
    Inherits bsFormRf
    ''' <summary>
    ''' False while GridInit rebuilds the grid and True once it finishes; RefreshData also resets it
    ''' before reloading.
    ''' </summary>
    Private IsGridFilled As Boolean
    Private IdPatient As Integer
    ''' <summary>
    ''' Set only by the second constructor. GridInit uses its FileName to preselect a row, and
    ''' SaveData fills in IdPatient and FileName before handing it to FrNoteEdit.
    ''' </summary>
    Private Note As arNotes.drNote
    ''' <summary>
    ''' Replaced by a new arFiles on every LoadData, then bound as Grid1's DataSource in GridInit.
    ''' It is cleared and released when the form handle is destroyed.
    ''' </summary>
    Private Files As arFiles
    Private dvClaims As DataView


    Public Sub New()

        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' The fields are assigned before FormNew runs, because FormNew calls LoadData and GridInit,
    ''' and GridInit reads Note to preselect its template.
    ''' </summary>
    Public Sub New(oNote As arNotes.drNote, nIdPatient As Integer)

        Note = oNote
        IdPatient = nIdPatient

        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' Sizing comes first, then loading and grid setup, then RePos lays out the controls while
    ''' layout is suspended. As shown, LoadData always returns True, so GridInit always runs.
    ''' </summary>
    Private Sub FormNew()
        Me.SuspendLayout()
        Me.Cursor = Cursors.Default

        PcUgol.Image = IC.Ugol

        Me.Left += GetRandPos()
        Me.Top += GetRandPos()

        SetSize(710, 540, 583, 375)

        Text = "Add New Note"

        If LoadData() Then
            GridInit()
        End If

        SetControls()
        RePos()
        WaitDelete()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Focus goes to the grid so that pressing Enter right away reaches Grid1_KeyPress and opens
    ''' the editor for the selected row.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub SetControls()

    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' SaveData as shown always returns True, so the form closes after Save even when no row is
    ''' selected and no editor was opened.
    ''' </summary>
    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        If SaveData() Then
            Close()
        End If
    End Sub

    Private Sub BtEdit_Click(sender As Object, e As EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub

    ''' <summary>
    ''' The new template is given the default name "NewTemplate.txt" and passed to
    ''' FrNotesTemplateEdit; this handler does not refresh the grid itself.
    ''' </summary>
    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click
        Dim oFile As New arFiles.drFile()
        oFile.Name = "NewTemplate.txt"

        Dim frNotesTemplateEdit As New FrNotesTemplateEdit(oFile)
        RF.Run(frNotesTemplateEdit)
    End Sub

    ''' <summary>
    ''' Paths are built from US.LsPathFileWordTemplates plus the row's Name. LoadData lists only
    ''' that folder, after any fallback to ExePath, so the path points at the listed file.
    ''' DefaultButton2 makes No the default answer.
    ''' </summary>
    Private Sub BtDelete_Click(sender As Object, e As EventArgs) Handles BtDelete.Click
        If Grid1.IsSomeSelected Then
            Dim sPathFile As String
            Dim nResult As Integer
            If Grid1.SelectedRows.Count = 1 Then
                sPathFile = US.LsPathFileWordTemplates + CType(Grid1.SelectedRows(0).DataBoundItem, arFiles.drFile).Name
                nResult = MsgBox(CS_DELETE + " file: " + sPathFile + " ?", CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), CS_DELETE + "Templates")
                If nResult = C_MB_YES Then
                    DeleteFile(sPathFile)
                    RF.RefreshData(RF.C_Files)
                End If
            Else
                ' This branch is reached only when more than one row is selected; it asks once for
                ' the whole count before deleting.
                Dim nCount As Integer = Grid1.SelectedRows.Count
                nResult = MsgBox("Are you sure you want to delete " + nCount.ToString() + " files?", CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2), CS_DELETE + "Templates")
                If nResult = C_MB_YES Then
                    For i = 0 To Grid1.SelectedRows.Count - 1 Step 1
                        DeleteFile(US.LsPathFileWordTemplates + CType(Grid1.SelectedRows(i).DataBoundItem, arFiles.drFile).Name)
                    Next
                    RF.RefreshData(RF.C_Files)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected row is handled: the loop exits after one copy, or earlier if the
    ''' save-as dialog is not confirmed with OK.
    ''' </summary>
    Private Sub BtCopy_Click(sender As Object, e As EventArgs) Handles BtCopy.Click
        If Grid1.IsSomeSelected Then
            For nInd As Integer = 0 To Grid1.SelectedRows.Count - 1 Step 1
                Dim sFile As String = CType(Grid1.SelectedRows(nInd).DataBoundItem, arFiles.drFile).Name
                Dim sFilePath As String = CType(Grid1.SelectedRows(nInd).DataBoundItem, arFiles.drFile).Path
                Dim frSaveAs As New FrSaveAs(sFilePath, sFile)

                Dim dr As DialogResult
                dr = frSaveAs.ShowDialog()

                If dr <> Windows.Forms.DialogResult.OK Then Exit For

                ' The typed name goes through CheckFileExtention with ".TXT" and then
                ' CheckFileName, and the copy is written to the same folder as the source.
                Dim sFileCopy As String = CheckFileExtention(frSaveAs.TxFileName.Text.Trim, ".TXT")
                sFileCopy = CheckFileName(sFileCopy)

                ' On an existing target, the old file is deleted before copying. If the user
                ' answers No, nothing is copied, but the grid is still refreshed.
                If FileExist(sFilePath + sFileCopy) Then
                    If MsgBox("File already exist! Overwrite?", CStl(MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2), "Save new template") = MsgBoxResult.Yes Then
                        FileDelete(sFilePath, sFileCopy)
                        FileCopy(sFilePath + sFile, sFilePath + sFileCopy)
                    End If
                Else
                    FileCopy(sFilePath + sFile, sFilePath + sFileCopy)
                End If
                RF.RefreshData(RF.C_Files)
                Exit For
            Next
        End If
    End Sub

    ''' <summary>
    ''' One FrNotesTemplateEdit is started for each selected row, in selection order.
    ''' </summary>
    Private Sub EditItem()
        If Grid1.IsSomeSelected Then
            For i = 0 To Grid1.SelectedRows.Count - 1 Step 1
                Dim frNotesTemplateEdit As New FrNotesTemplateEdit(CType(Grid1.SelectedRows(i).DataBoundItem, arFiles.drFile))
                RF.Run(frNotesTemplateEdit)
            Next i
        End If
    End Sub


    Private Sub Grid1_DoubleClick(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.WaitCursor

        EditItem()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Grid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid1.KeyPress
        ' Enter is marked handled and opens the editor for the selection, the same way a
        ' double-click does.
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            Me.Cursor = Cursors.WaitCursor

            EditItem()

            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' With no selection, the preview keeps its previous text, since RefreshTxPreview is not
    ''' called.
    ''' </summary>
    Private Sub Grid1_SelectionChanged(sender As Object, e As EventArgs) Handles Grid1.SelectionChanged
        If Grid1.SelectedRows.Count > 0 Then
            RefreshTxPreview()
        End If
    End Sub

    Private Sub RefreshTxPreview()
        Me.Cursor = Cursors.WaitCursor
        TxPreview.Text = ""
        If Grid1.SelectedRows.Count > 0 Then
            ' If ReadFile fails, the preview stays empty because it was cleared just above.
            Dim fl As New FileTxt(US.LsPathFileWordTemplates, CType(Grid1.SelectedRows(0).DataBoundItem, arFiles.drFile).Name)
            If fl.ReadFile Then
                TxPreview.Text = fl.TextLines
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Function SaveData() As Boolean
        ' Note.FileName is stored trimmed, in the file's own case that FrNoteEdit opens it by; GridInit
        ' compares names in upper case, so reselecting a template ignores case.
        Note.IdPatient = IdPatient

        ' With no row selected, Note receives only IdPatient and no editor is opened.
        If Grid1.SelectedRows.Count > 0 Then
            Note.FileName = CType(Grid1.SelectedRows(0).DataBoundItem, arFiles.drFile).Name.Trim()

            Dim frNoteEdit As New FrNoteEdit(Note, IdPatient)
            RF.Run(frNoteEdit)
        End If

        Return True
    End Function

    Private Sub FormResize(sender As Object, e As EventArgs) Handles Me.Resize
        RePos()
    End Sub

    ''' <summary>
    ''' Edit, Add, Delete and Copy are placed left to right with 5 px gaps, and Close is
    ''' right-aligned. For example, with a client height of 500 and a button height of 23, the
    ''' buttons' Top is 474, Bx2's height is 461 and TxPreview's height is 200.
    ''' </summary>
    Public Overrides Sub RePos()
        Me.SuspendLayout()

        Dim nHeightBt As Integer = ClientSize.Height - BtClose.Height - 3
        Dim nLeft As Integer = 5

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtEdit.Left = nLeft
        BtEdit.Top = nHeightBt
        nLeft += BtEdit.Width + 5

        BtAdd.Left = nLeft
        BtAdd.Top = nHeightBt
        nLeft += BtAdd.Width + 5

        BtDelete.Left = nLeft
        BtDelete.Top = nHeightBt
        nLeft += BtDelete.Width + 5

        BtCopy.Left = nLeft
        BtCopy.Top = nHeightBt
        nLeft += BtCopy.Width + 5


        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = nHeightBt

        ' Save's position is computed from Close's width, placing it one Close-width plus 5 px to
        ' the left of Close.
        BtSave.Left = BtClose.Left - BtClose.Width - 5
        BtSave.Top = nHeightBt

        Bx2.Left = 5
        Bx2.Top = 10
        Bx2.Width = ClientSize.Width - 10
        Bx2.Height = ClientSize.Height - BtClose.Height - 11 - 5

        Grid1.Left = 10
        Grid1.Width = Bx2.Width - 10

        TxPreview.Left = 10
        ' The preview height is the client height minus a fixed 300 px; the grid's Top and Height
        ' are left as they are.
        TxPreview.Height = ClientSize.Height - 300
        TxPreview.Width = Bx2.Width - 10

        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Reloads the files and rebuilds the grid without first clearing IsGridFilled and IsLoaded,
    ''' unlike RefreshData.
    ''' </summary>
    Public Overrides Sub ReLoadData()
        LoadData()
        GridInit()
    End Sub

    Private Function LoadData() As Boolean
        IsUseDataFiles = True
        Dim nInd As Integer
        Dim asFiles() As String
        Dim sFileName As String
        Dim sFilePath As String
        Dim sFileLabel As String
        Dim nId As Integer

        Try
            ' The fallback to ExePath is written back to US.LsPathFileWordTemplates, so later
            ' preview and delete paths use it as well.
            If Not IsFolderExist(US.LsPathFileWordTemplates) Then
                US.LsPathFileWordTemplates = ExePath
            End If
            ' Any case, as FrNotesTemplateEdit saves "Name.txt": a "*.TXT" pattern takes only its own case here.
            asFiles = Array.FindAll(System.IO.Directory.GetFiles(US.LsPathFileWordTemplates), Function(s) System.IO.Path.GetExtension(s).ToUpper = ".TXT")
        Catch ex As Exception
            asFiles = Nothing
        End Try

        Files = New arFiles

        If Not asFiles Is Nothing Then
            For nInd = 0 To asFiles.Length - 1 Step 1
                ' Ids are 1-based positions in GetFiles order, and the label is the same as the
                ' file name.
                nId = nInd + 1
                sFileName = System.IO.Path.GetFileName(asFiles(nInd))
                ' BtCopy concatenates this Path directly with file names to build full paths.
                sFilePath = CheckFolderPath(System.IO.Path.GetDirectoryName(asFiles(nInd)))
                sFileLabel = sFileName
                Files.AddFile(nId, sFileName, sFilePath, sFileLabel)
            Next
        End If
        Return True
    End Function


    Private Sub GridInit()
        IsGridFilled = False
        IsUseDataNotes = True

        Grid1.ClearAll()
        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("NAME", "Name", 100)
        Grid1.AddColumnText("PATH", "Path")
        Grid1.DataSource = Files
        Grid1.MultiSelect = False

        Dim nInd As Integer

        Dim bIsFound As Boolean = False
        Dim sFileName As String = ""
        ' Trimmed and upper-cased for comparison. For example, " Visit.txt " becomes "VISIT.TXT",
        ' which matches a row named "visit.TXT".
        If Note IsNot Nothing Then sFileName = Note.FileName.Trim().ToUpper()

        If sFileName <> "" Then
            ' Every matching row is passed to SelectRow, and bIsFound records whether any row
            ' matched.
            For nInd = 0 To Grid1.RowCount - 1 Step 1
                If sFileName = CType(Grid1.Rows(nInd).DataBoundItem, arFiles.drFile).Name.Trim().ToUpper() Then
                    Grid1.SelectRow(nInd)
                    bIsFound = True
                End If
            Next

            If Not bIsFound Then
                ' The message shows the upper-cased, trimmed name rather than the stored one.
                MsgBox("File template not found: " + sFileName, MsgBoxStyle.Exclamation, C_ZENTEVEL)
            End If
        End If

        Grid1.SetSortColumn(1)
        Grid1.Run(False)

        IsGridFilled = True
        IsLoaded = True
    End Sub

    ''' <summary>
    ''' Clears both flags before reloading, so code that checks IsLoaded sees the form as not loaded
    ''' until GridInit sets it again.
    ''' </summary>
    Private Sub RefreshData()
        IsGridFilled = False
        IsLoaded = False

        LoadData()
        GridInit()
    End Sub

    Private Sub SetDataSourceCallback(ByVal arData As arFiles)
        Grid1.DataSource = arData
    End Sub

    ''' <summary>
    ''' The grid is unbound before Files is cleared, so it never stays bound to the emptied list;
    ''' RF.Close runs last.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        Grid1.DataBindings.Clear()
        Grid1.DataSource = Nothing

        If Note IsNot Nothing Then Note = Nothing
        If Not Files Is Nothing Then
            Files.Clear()
            Files = Nothing
        End If

        RF.Close(Me)
    End Sub


End Class
