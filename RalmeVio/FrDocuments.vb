''' <summary>
''' A dialog that lists the .doc and .docx files of one folder, sorted by name, and lets the user
''' edit, add or delete a template, or pick one and close with OK. LoadData rebuilds tbTemplates and
''' dvTemplates from the folder held in Main.US.LsPathFileWordTemplates and writes that folder into
''' TxTemplatesPath. GridInit binds the grid once at construction, and ReLoadData or RefreshData
''' rebind it after each reload. A FileSystemWatcher on the folder in TxTemplatesPath calls
''' RefreshData when a file there is created, renamed or deleted. IsGridFilled is False while a
''' reload runs, so that RePos skips resizing columns then.
''' </summary>
Public Class FrDocuments
    Inherits bsFormRf

    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        FormNew()
    End Sub

    ''' <summary>
    ''' Sorted view over tbTemplates that the grid is bound to; each LoadData call replaces both
    ''' objects, so the grid must be given the new view after it.
    ''' </summary>
    Private dvTemplates As DataView
    Private tbTemplates As DataTable


    ''' <summary>
    ''' RePos calls GrTemplates.ResizeColumns only while this is True, that is, once a view has been
    ''' bound.
    ''' </summary>
    Private IsGridFilled As Boolean

    ''' <summary>
    ''' Raises no events until StartFileWatcher gives it a folder that can be set as its Path;
    ''' FormHandleDestroyed disposes it and sets it to Nothing.
    ''' </summary>
    Private FileWatcher As IO.FileSystemWatcher = New IO.FileSystemWatcher

    Private Sub FormNew()
        Cursor = Cursors.WaitCursor

        SuspendLayout()

        IsUseDataClaims = True

        SetSize(710, 410, 460, 168)

        Left += Main.GetRandPos()
        Top += Main.GetRandPos()

        PcUgol.Image = Main.IC.Ugol

        FileWatcher = New IO.FileSystemWatcher
        ' Events stay off until the handlers are attached and a Path is set.
        FileWatcher.EnableRaisingEvents = False

        AddHandler FileWatcher.Created, AddressOf FileWatcherTickCreated
        AddHandler FileWatcher.Renamed, AddressOf FileWatcherTickRenamed
        AddHandler FileWatcher.Deleted, AddressOf FileWatcherTickDeleted

        ' LoadData returns True on every path, even when the folder cannot be read, so GridInit
        ' always runs and always finds dvTemplates set.
        If LoadData() Then GridInit()

        Text = "Document Creator"
        SetControls()

        RePos()

        ' Must follow LoadData, because LoadData writes the folder that the watcher reads from
        ' TxTemplatesPath.
        StartFileWatcher()

        Main.WaitDelete()
        ' The wait cursor set at the start stays until FormShown resets it.
        ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        GrTemplates.Focus()
    End Sub

    Private Sub SetControls()

    End Sub

    Private Sub BtCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub BtAddClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtEditClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        ' CurrentRowIndex is -1 when no row is selected; then nothing happens.
        If GrTemplates.CurrentRowIndex <> -1 Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub BtDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If GrTemplates.CurrentRowIndex <> -1 Then
            Cursor = Cursors.WaitCursor
            DeleteItem()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Grid1DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrTemplates.DoubleClick
        If GrTemplates.CurrentRowIndex <> -1 Then NextClick()
    End Sub

    Private Sub Grid1KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GrTemplates.KeyPress
        ' Character 13 is Enter; NextClick does its own row check.
        If e.KeyChar = Chr(13) Then NextClick()
    End Sub

    Public Sub EditItem()
        If GrTemplates.CurrentRowIndex <> -1 Then
            ' Column 1 is PATH, the full file path from LoadData.
            Dim sFileName As String = GrTemplates.Item(GrTemplates.CurrentRowIndex, 1)

            If Main.WM.CreateWordObject() Then

                ' GetDirectoryName drops the trailing separator, so it is added back.
                ' "C:\Tpl\Letter.doc" is saved as "C:\Tpl\" (the folder keeps its case) and "LETTER.DOC".
                Main.US.LsPathFileWordTemplates = IO.Path.GetDirectoryName(sFileName).Trim & "\"
                Main.US.LsSavedFileWordTemplate = IO.Path.GetFileName(sFileName).Trim.ToUpper
                Main.US.SaveSettings()

                TxTemplatesPath.Text = Main.US.LsPathFileWordTemplates

                StartFileWatcher()

                ' The settings and the watcher are only updated when CreateWordObject returns
                ' True.
                Main.WM.RunWordEditFile(sFileName)
            End If
        End If
    End Sub

    Public Sub AddItem()
        Dim FrAdd As FrGetTemplateFileName = New FrGetTemplateFileName
        Dim bAllFields As Boolean = False

        ' With no row selected, the dialog starts from the last saved folder and file; otherwise
        ' it starts from the selected row's folder and file name.
        If GrTemplates.CurrentRowIndex = -1 Then

            FrAdd.TxPath.Text = Main.US.LsPathFileWordTemplates
            FrAdd.TxFile.Text = Main.US.LsSavedFileWordTemplate

        Else

            FrAdd.TxPath.Text = IO.Path.GetDirectoryName(GrTemplates.Item(GrTemplates.CurrentRowIndex, 1)) & "\"
            FrAdd.TxFile.Text = IO.Path.GetFileName(GrTemplates.Item(GrTemplates.CurrentRowIndex, 1))

        End If

        FrAdd.Text = "Add new template"
        FrAdd.ChAllFields.Checked = bAllFields

        If FrAdd.ShowDialog = DialogResult.OK Then

            Dim sFileName As String = Main.CheckFolderPath(FrAdd.TxPath.Text.Trim) & FrAdd.TxFile.Text.Trim

            ' The checkbox is read before the dialog is disposed on the next line.
            bAllFields = FrAdd.ChAllFields.Checked

            FrAdd.Dispose()
            FrAdd = Nothing

            ' Main.WaitDelete at the end runs in both the OK and the cancel branch.
            Main.WaitShow()

            If Main.WM.CreateWordObject() Then

                Main.US.LsPathFileWordTemplates = IO.Path.GetDirectoryName(sFileName) & "\"
                Main.US.LsSavedFileWordTemplate = IO.Path.GetFileName(sFileName)
                Main.US.SaveSettings()

                TxTemplatesPath.Text = Main.US.LsPathFileWordTemplates

                StartFileWatcher()

                Main.WM.CreateNewTemplate(sFileName, bAllFields)

                ' The new file also raises the watcher's Created event, so the grid may be
                ' reloaded twice.
                Main.WM.DisposeWordObject()

                ReLoadData()
            End If

        Else

            FrAdd.Dispose()
            FrAdd = Nothing

        End If

        Main.WaitDelete()
    End Sub


    Public Sub DeleteItem()

        ' Column 0 is NAME (the file name without extension) and column 1 is PATH.
        Dim sTem As String = GrTemplates.Item(GrTemplates.CurrentRowIndex, 0)
        Dim sFil As String = GrTemplates.Item(GrTemplates.CurrentRowIndex, 1)

        ' No delete takes place when the name is empty.
        If Not sTem > "" Then Exit Sub

        If MsgBox("Delete template " & sTem & " ?", Main.CStl(292), "Delete file") = Main.C_MB_YES Then

            ' The grid is not reloaded here; the watcher's Deleted event calls RefreshData while
            ' the watcher is running.
            Main.DeleteFile(sFil)

        End If

    End Sub

    Private Sub NextClick()
        If GrTemplates.CurrentRowIndex <> -1 Then
            ' The window closes with OK only when a row is selected.
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub BtNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNext.Click
        NextClick()
    End Sub

    Private Sub BtSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSelectFolder.Click

        Dim Dlg As FolderBrowserDialog = New FolderBrowserDialog
        Dim sFolderPath As String

        ' The folder dialog opens at the saved folder.
        Dlg.SelectedPath = Main.US.LsPathFileWordTemplates
        Dlg.ShowNewFolderButton = True
        Dlg.Description = "Select folder for templates"

        If Dlg.ShowDialog() = DialogResult.OK Then
            sFolderPath = Main.CheckFolderPath(Dlg.SelectedPath.Trim)

            TxTemplatesPath.Text = sFolderPath
            Main.US.LsPathFileWordTemplates = sFolderPath
            Main.US.SaveSettings()

            ' The stored folder passes through Main.CheckFolderPath before it is shown and saved.
            ReLoadData()
        End If

    End Sub

    Private Sub TxTemplatesPathLostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxTemplatesPath.LostFocus
        ' The comparison ignores case, and the path is stored in its case, as in EditItem.
        If TxTemplatesPath.Text.Trim.ToUpper <> Main.US.LsPathFileWordTemplates.Trim.ToUpper Then
            Main.US.LsPathFileWordTemplates = TxTemplatesPath.Text.Trim
            Main.US.SaveSettings()

            ReLoadData()
        End If
    End Sub

    Private Sub TxTemplatesPathKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxTemplatesPath.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Marks the key as handled so the Enter character goes no further; moving the focus
            ' then raises LostFocus, which reloads the list if the path changed.
            e.Handled = True
            SelectNextControl(TxTemplatesPath, True, True, True, True)
        End If
    End Sub

    Public Overrides Sub ReLoadData()
        IsGridFilled = False

        LoadData()

        GrTemplates.DataSource = dvTemplates
        ' The grid is given the new view and row 0 is selected each time.
        GrTemplates.SelectRow(0)

        IsGridFilled = True
    End Sub


    Private Function LoadData() As Boolean

        Dim i As Int32
        Dim Files As String()
        Dim S1 As String
        Dim S2 As String

        Try
            ' A folder that does not exist is replaced by Main.ExePath, and that folder is saved
            ' in the settings object.
            If Not Main.IsFolderExist(Main.US.LsPathFileWordTemplates) Then Main.US.LsPathFileWordTemplates = Main.ExePath
            TxTemplatesPath.Text = Main.US.LsPathFileWordTemplates
            ' Files whose extension is .DOC or .DOCX in any case are listed, so "Letter.docx" is too.
            Files = Array.FindAll(System.IO.Directory.GetFiles(TxTemplatesPath.Text), Function(f) {".DOC", ".DOCX"}.Contains(System.IO.Path.GetExtension(f).ToUpper))
        Catch ex As Exception
            ' Any error while listing the folder leaves Files as Nothing, which gives an empty
            ' table rather than an exception.
            Files = Nothing
        End Try

        ' Clears the old table before it is replaced, so a grid still bound to the old view shows
        ' no rows.
        If Not tbTemplates Is Nothing Then tbTemplates.Clear()

        tbTemplates = New DataTable("TEMPLATES")

        tbTemplates.Columns.Add("NAME")
        tbTemplates.Columns.Add("PATH")

        If Not Files Is Nothing Then

            For i = 0 To Files.Length - 1

                S1 = System.IO.Path.GetFileNameWithoutExtension(Files(i))
                ' PATH holds the full path, which EditItem, AddItem and DeleteItem read back from
                ' column 1.
                S2 = System.IO.Path.GetFullPath(Files(i))

                Dim rNew As DataRow = tbTemplates.NewRow()

                rNew("NAME") = S1
                rNew("PATH") = S2

                tbTemplates.Rows.Add(rNew)

            Next

        End If

        dvTemplates = New DataView(tbTemplates)
        ' The table name must match the MappingName that GridInit gives the grid's table style.
        dvTemplates.Table.TableName = "TEMPLATES"
        ' Sorts by file name; with the DataTable default of case-insensitive compare, "apple"
        ' sorts before "Banana".
        dvTemplates.Sort = "[NAME]"

        Return True

    End Function


    Private Sub GridInit()

        ' Called once from FormNew; it assumes dvTemplates is already set by LoadData.
        GrTemplates.TableStyles(0).MappingName = dvTemplates.Table.TableName

        GrTemplates.AddTextColumn("NAME", "Name", 240)
        GrTemplates.AddTextColumn("PATH", "Path", 60, 1000)

        GrTemplates.DataSource = dvTemplates
        GrTemplates.SelectRow(0)

        IsGridFilled = True
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        StopFileWatcher()

        ' The handlers are removed before Dispose, so a late event finds no handler after the form
        ' is gone.
        RemoveHandler FileWatcher.Created, AddressOf FileWatcherTickCreated
        RemoveHandler FileWatcher.Renamed, AddressOf FileWatcherTickRenamed
        RemoveHandler FileWatcher.Deleted, AddressOf FileWatcherTickDeleted

        FileWatcher.Dispose()
        FileWatcher = Nothing
    End Sub

    Private Sub FormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()

        ' Every bottom button shares this top, 3 px above the client bottom; with a client height
        ' of 400 and 23 px buttons, iTop is 374.
        Dim iTop As Int32 = ClientSize.Height - BtClose.Height - 3
        Dim iLeft As Int32 = 5

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        ' Edit, Add and Delete run from the left with 5 px gaps; Next and Close are set from the
        ' right edge.
        BtEdit.Left = 5
        BtEdit.Top = iTop
        iLeft += BtEdit.Width + 5

        BtAdd.Left = iLeft
        BtAdd.Top = iTop
        iLeft += BtAdd.Width + 5

        BtDelete.Left = iLeft
        BtDelete.Top = iTop

        BtNext.Left = ClientSize.Width - BtClose.Width - BtNext.Width - 10
        BtNext.Top = iTop

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = iTop

        Bx1.Left = 5
        Bx1.Top = 5
        Bx1.Width = ClientSize.Width - 10
        ' The box ends 11 px above the client bottom, and the grid is 40 px shorter than the box.
        Bx1.Height = ClientSize.Height - BtClose.Height - 11

        GrTemplates.Left = 10
        GrTemplates.Width = Bx1.Width - 10
        GrTemplates.Height = Bx1.Height - 10 - 30

        ' These two use the outer window width, not ClientSize.
        TxTemplatesPath.Width = Me.Width - 150

        BtSelectFolder.Left = Me.Width - 40

        If IsGridFilled Then

            GrTemplates.ResizeColumns()

        End If

        ResumeLayout(False)
    End Sub


    Private Function SetFileWatcherPath(ByVal sNewPath As String) As Boolean
        ' The old path is kept so it can be restored if the new one is rejected.
        Dim sOldPath As String = FileWatcher.Path
        Try
            ' The setter throws when the folder does not exist; False is then returned and
            ' StartFileWatcher leaves EnableRaisingEvents unchanged.
            FileWatcher.Path = sNewPath
        Catch ex As Exception
            FileWatcher.Path = sOldPath
            Return False
        End Try
        Return True
    End Function

    Private Sub StartFileWatcher()
        FileWatcher.Filter = "*.*"
        FileWatcher.IncludeSubdirectories = False
        ' Only file name changes (create, rename, delete) are reported, for any file in the
        ' folder.
        FileWatcher.NotifyFilter = IO.NotifyFilters.FileName
        If SetFileWatcherPath(TxTemplatesPath.Text.Trim) Then
            FileWatcher.EnableRaisingEvents = True
        End If
    End Sub

    Private Sub StopFileWatcher()
        FileWatcher.EnableRaisingEvents = False
    End Sub

    ''' <summary>
    ''' Watcher events can arrive on a worker thread. RefreshData runs LoadData on the window's
    ''' thread and sends the grid update through SetDataGridSource.
    ''' </summary>
    Private Sub FileWatcherTickCreated(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs)
        RefreshData()
    End Sub

    Private Sub FileWatcherTickRenamed(ByVal sender As Object, ByVal e As IO.RenamedEventArgs)
        RefreshData()
    End Sub

    Private Sub FileWatcherTickDeleted(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs)
        RefreshData()
    End Sub

    Public Sub RefreshData()
        IsGridFilled = False

        ' LoadData runs on the window's thread, so the grid's old table is cleared there.
        If Me.InvokeRequired Then Me.Invoke(New MethodInvoker(AddressOf LoadData)) Else LoadData()

        ' The view is read only after LoadData has returned, because Invoke waits for it to
        ' finish.
        SetDataGridSource(dvTemplates)

        IsGridFilled = True
    End Sub


    Public Delegate Sub SetDataSourceDelegate(ByVal dataTable As DataView)
    ''' <summary>
    ''' On the UI thread this sets only DataSource, while the marshalled call through
    ''' SetDataSourceCallback also selects row 0.
    ''' </summary>
    Private Sub SetDataGridSource(ByVal dv As DataView)
        If Me.GrTemplates.InvokeRequired Then
            Dim d As SetDataSourceDelegate = New SetDataSourceDelegate(AddressOf SetDataSourceCallback)
            Me.GrTemplates.Invoke(d, New Object() {dv})
        Else
            GrTemplates.DataSource = dv
        End If
    End Sub

    Private Sub SetDataSourceCallback(ByVal dv As DataView)
        GrTemplates.DataSource = dv
        GrTemplates.SelectRow(0)
    End Sub

End Class
