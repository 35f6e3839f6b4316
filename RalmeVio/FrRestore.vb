' Lists the MED*.CAB archives in a chosen folder and restores one of them into MySQL. For each
' archive, CABARC.EXE extracts only INFO.TXT into ExePath & "ARC\", and its "key: value" lines
' become one row of the DataView that feeds Grid1. Restoring extracts the whole archive into the
' same folder and runs a generated batch that drops, recreates and loads the database named by the
' row's schema. It then writes that name to the INI DATABASE key and to DbName. When the form's
' handle is destroyed after a successful restore, FrReindex is shown modally. TxArchivesPath.Text
' is shared by every step and is expected to end with a backslash.
Imports System.ComponentModel
Imports System.IO
Imports System.Data
Imports System.Text.RegularExpressions
Public Class FrRestore
    Inherits bsForm

    ''' <summary>
    ''' Stays False until GridInit has added the columns, so RePos (run by Resize events while the
    ''' constructor still sets the size) skips Grid1.ResizeColumns before any column exists.
    ''' </summary>
    Dim IsGridFilled As Boolean
    Dim dvData As DataView

    ''' <summary>
    ''' Set only by a successful RestoreFile; Form_HandleDestroyed reads it to decide whether to
    ''' start the reindex.
    ''' </summary>
    Dim RunReindex As Boolean = False
    ''' <summary>
    ''' Keeps the restored schema name so Form_HandleDestroyed can reapply it to DbName; stays empty
    ''' unless a restore succeeded.
    ''' </summary>
    Dim RestoredDbName As String = ""

#Region " Variables "
    Dim aDbfFiles As ArrayList
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

#End Region

    ''' <summary>
    ''' Fills the list before the columns are set up: LoadData must run while the new DataView still
    ''' allows AddNew, and GridInit turns AllowNew off afterwards.
    ''' </summary>
    Private Sub FormNew()
        Main.WaitShow()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        Me.Text = "Restore Archive"
        Me.Left += GetRandPos()
        Me.Top += GetRandPos()

        IsGridFilled = False
        TxArchivesPath.Text = SI.ArchivesPath

        ' LoadData always returns True, so this branch always runs.
        If LoadData() Then
            GridInit()
            IsGridFilled = True
            Me.RePos()
            If dvData.Count > 0 Then
                Grid1.SelectRow(0)
            End If
        End If

        Me.Width() = 600
        Me.Height() = 410

        Me.MinimumSize = New Size(460, 200)

        Me.RePos()
        Grid1.SelectRow(0)
        Main.WaitDelete()
        Me.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Column 1 is the Schema column in the order GridInit adds them.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Grid1.CurrentRowIndex > -1 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Me.Cursor = Cursors.Default
        TxArchivesPath.Focus()
    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The schema passed to RestoreFile comes from the selected row's INFO.TXT, not from the
    ''' archive's file name.
    ''' </summary>
    Private Sub BtRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRestore.Click
        Dim File As String
        If Grid1.CurrentRowIndex > -1 Then
            File = CStr(dvData.Item(Grid1.CurrentRowIndex).Item("FILENAME"))
            ' DefaultButton2 makes No the default, and any answer other than No carries on, so two
            ' explicit confirmations are needed before anything is destroyed.
            If Not (MsgBox("Are you sure you want to restore old data?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "Restore " & Main.C_MED) = MsgBoxResult.No) Then
                If Not (MsgBox("Current " & Main.C_MED & " data will be destroyed! Are you sure you want to restore old data?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "Restore " & Main.C_MED) = MsgBoxResult.No) Then
                    ' File is appended straight to the folder text, which relies on the trailing
                    ' backslash added on focus loss, Enter or folder pick.
                    ' A row whose INFO.TXT could not be read has no schema, which RestoreFile refuses.
                    If RestoreFile(TxArchivesPath.Text & File, dvData.Item(Grid1.CurrentRowIndex).Item("SCHEMA").ToString) Then
                        Main.WaitDelete()
                        Me.Close()
                        IsNeedReRun = True
                    End If
                End If
            End If
        Else
            MsgBox("Please select archive file!", MsgBoxStyle.Exclamation, "Restore " & Main.C_MED)
        End If
    End Sub
    ''' <summary>
    ''' A picked folder is saved through SI and rescanned at once. LoadData builds a new DataView,
    ''' and RefreshGrid rebinds the grid to it.
    ''' </summary>
    Private Sub BtSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSelectFolder.Click
        Dim FolderDialog As New System.Windows.Forms.FolderBrowserDialog

        FolderDialog.SelectedPath = TxArchivesPath.Text.Trim
        FolderDialog.ShowNewFolderButton = True
        FolderDialog.Description = "Select archives folder"

        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            TxArchivesPath.Text = FolderDialog.SelectedPath.Trim

            If TxArchivesPath.Text.Trim.Length > 0 Then

                ' FolderBrowserDialog returns paths without a trailing backslash, e.g. "D:\Arc"
                ' becomes "D:\Arc\", which the file-name concatenation in BtRestore_Click depends
                ' on.
                If Not Main.Right(TxArchivesPath.Text, 1) = "\" Then
                    TxArchivesPath.Text = TxArchivesPath.Text & "\"
                End If

                SI.ArchivesPath = TxArchivesPath.Text.Trim
                SI.SaveArchivesData()
                LoadData()
                RefreshGrid()

            End If

        End If

    End Sub
    ''' <summary>
    ''' Only adds the backslash. The path is neither saved nor rescanned here; that happens on Enter
    ''' or a folder pick.
    ''' </summary>
    Private Sub TxArchivesPath_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxArchivesPath.LostFocus

        If (TxArchivesPath.Text.Trim.Length > 0) Then
            If Not Main.Right(TxArchivesPath.Text, 1) = "\" Then
                TxArchivesPath.Text = TxArchivesPath.Text & "\"
            End If
        End If

    End Sub
    Private Sub TxArchivesPath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxArchivesPath.KeyPress

        ' Enter saves and rescans even when the box is empty. GetFiles then fails, and the list
        ' ends up empty.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then

            If (TxArchivesPath.Text.Trim.Length > 0) Then
                If Not Main.Right(TxArchivesPath.Text, 1) = "\" Then
                    TxArchivesPath.Text = TxArchivesPath.Text & "\"
                End If
            End If

            SI.ArchivesPath = TxArchivesPath.Text.Trim
            SI.SaveArchivesData()
            LoadData()
            RefreshGrid()

        End If
    End Sub

    ''' <summary>
    ''' Each call replaces dvData with a view over a fresh ARCLIST table, so the grid must be
    ''' rebound afterwards (RefreshGrid or GridInit).
    ''' </summary>
    Private Function LoadData() As Boolean
        Dim DvctDataTable As DataTable
        DvctDataTable = New DataTable
        DvctDataTable.TableName = "ARCLIST"
        DvctDataTable.Columns.Add("FILENAME")
        DvctDataTable.Columns.Add("SCHEMA")
        DvctDataTable.Columns.Add("Created")
        DvctDataTable.Columns.Add("Version")
        DvctDataTable.Columns.Add("User")
        DvctDataTable.Columns.Add("COMMENT")
        dvData = New DataView(DvctDataTable)

        ScanFiles()

        Return True
    End Function
    ''' <summary>
    ''' Existence is tested by opening the file for reading, so a locked or unreadable file also
    ''' returns False and is logged as Er318.
    ''' </summary>
    Private Function TestFile(ByVal FilePath As String) As Boolean
        'Проверяем наличие файла
        Try
            Dim Txt As StreamReader
            Txt = New StreamReader(FilePath)
            Txt.Close()
            Txt.Dispose()
        Catch ex As Exception
            mse("Er318" & vbCr & ex.ToString)
            Return False
        End Try
        Return True
    End Function
    Private Function CheckListFiles() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Unbinding first makes the grid pick up the new DataView created by LoadData. Sort, ReadOnly
    ''' and the AllowNew/AllowDelete locks are reapplied because they belong to the view, which is
    ''' new.
    ''' </summary>
    Public Sub RefreshGrid()
        Grid1.DataSource = Nothing
        Grid1.DataSource = dvData

        dvData.Sort = "[FILENAME]"
        Grid1.ReadOnly = True
        dvData.AllowNew = False
        dvData.AllowDelete = False
        Me.RePos()
    End Sub

    ''' <summary>
    ''' File is a bare name; the folder comes from TxArchivesPath.Text, which must already end with
    ''' "\".
    ''' </summary>
    Public Sub ScanOneFile(ByVal File As String)
        Dim Arguments As String

        Try
            ' CABARC arguments: -o overwrites without prompting, and x extracts only INFO.TXT from
            ' the archive into the ARC temp folder.
            Arguments = "-o x " & GetShortFileName(TxArchivesPath.Text.Trim & File) & " INFO.TXT " & GetShortFileName(ExePath & "ARC\")
            Dim proc As Process = Process.Start("CABARC.EXE", Arguments)

            ' Waits for CABARC to exit so INFO.TXT is complete before it is read.
            Do
            Loop Until proc.HasExited

            ReadInfoFile(File, ExePath & "ARC\INFO.TXT")

            ' Deleting the extracted INFO.TXT keeps a later archive that has none from being
            ' listed with this archive's details.
            DeleteFile(ExePath & "ARC\INFO.TXT")

        Catch ex As Exception
            mse("Er317" & vbCr & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one row per call, even when File cannot be read. Keys match case-insensitively and only
    ''' the five known ones are kept; a repeated key keeps its last value.
    ''' </summary>
    Public Sub ReadInfoFile(ByVal CabFile As String, ByVal File As String)
        Dim sR As StreamReader = Nothing

        Dim CurLine As String
        Dim Left As String
        Dim Right As String

        Dim DV_Row As DataRowView
        Dim S_Created As String = ""
        Dim S_Version As String = ""
        Dim S_User As String = ""
        Dim S_Comment As String = ""
        Dim S_Schema As String = ""

        Try

            ' FILENAME is set before the file is opened, so a failed read still leaves a row with
            ' only the file name and an empty schema.
            DV_Row = dvData.AddNew
            DV_Row.Item("FILENAME") = CabFile


            sR = New StreamReader(File)
            While sR.Peek >= 0
                CurLine = sR.ReadLine.Trim
                If (CurLine.Length > 0) Then
                    ' IndexOf > 0 skips lines with no colon and lines starting with one, e.g.
                    ' ":abc".
                    If (CurLine.IndexOf(":") > 0) Then
                        Left = CurLine.Substring(0, CurLine.IndexOf(":")).ToUpper.Trim
                        ' Only the first colon splits the line: "Comment: a:b" gives key "COMMENT"
                        ' and value "a:b".
                        Right = CurLine.Substring(CurLine.IndexOf(":") + 1).Trim

                        Select Case Left
                            Case "VERSION"
                                S_Version = Right
                            Case "CREATED"
                                S_Created = Right
                            Case "USER"
                                S_User = Right
                            Case "COMMENT"
                                S_Comment = Right
                            Case "SCHEMA"
                                S_Schema = Right
                        End Select

                    End If
                End If
            End While
            sR.Close()


            ' Upper-case names still reach the "Version", "Created" and "User" columns because
            ' DataRow lookup by name falls back to a case-insensitive match.
            DV_Row.Item("VERSION") = S_Version
            DV_Row.Item("CREATED") = S_Created
            DV_Row.Item("USER") = S_User
            DV_Row.Item("COMMENT") = S_Comment
            DV_Row.Item("SCHEMA") = S_Schema

        Catch ex As Exception
            ' The message names the extracted INFO.TXT path, not the archive.
            MsgBox("File " & File & " not found!", MsgBoxStyle.Critical, "System error")
            mse("Er343" & vbCr & ex.ToString)
            If sR IsNot Nothing Then
                sR.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Clears the table before adding rows, so a folder that cannot be listed yields an empty grid
    ''' rather than the previous folder's rows.
    ''' </summary>
    Public Sub ScanFiles()
        Dim arrFiles As String()
        Dim arrFiles_item As String
        Dim FindFilesItem As String

        Try
            ' GetFiles throws on an empty, missing or invalid folder; that is treated as no
            ' archives.
            arrFiles = System.IO.Directory.GetFiles(TxArchivesPath.Text.Trim, "MED*.CAB")
        Catch ex As Exception
            arrFiles = Nothing
        End Try

        ' CABARC extracts into this folder, so it is created before the first extraction;
        ' ClearTempFolder passes it to DeleteFolder after the scan.
        Directory.CreateDirectory(ExePath & "ARC\")

        dvData.Table.Clear()

        If arrFiles IsNot Nothing Then

            For Each FindFilesItem In arrFiles
                arrFiles_item = System.IO.Path.GetFileName(FindFilesItem)
                ScanOneFile(arrFiles_item)
            Next

        End If

        ClearTempFolder()


    End Sub
    Protected Sub GridInit()
        ' The table style only applies when its MappingName equals the bound table's name,
        ' "ARCLIST".
        Grid1.TableStyles(0).MappingName = dvData.Table.TableName

        Grid1.AddTextColumn("FILENAME", "Archive File", 100)
        Grid1.AddTextColumn("SCHEMA", "Schema", 100)
        Grid1.AddTextColumn("CREATED", "Created", 100)
        Grid1.AddTextColumn("VERSION", "Version", 60)
        Grid1.AddTextColumn("USER", "User", 60)
        Grid1.AddTextColumn("COMMENT", "Notes", 60, 1000)

        Grid1.DataSource = dvData

        dvData.Sort = "[FILENAME]"
        Grid1.ReadOnly = True
        dvData.AllowNew = False
        dvData.AllowDelete = False

    End Sub
    ''' <summary>
    ''' A False result from DeleteFolder yields False; when ExePath does not exist there is nothing
    ''' to clear and True is returned.
    ''' </summary>
    Private Function ClearTempFolder() As Boolean
        If Directory.Exists(ExePath) Then
            If Directory.Exists(ExePath & "ARC") Then
                If DeleteFolder(ExePath & "ARC") Then
                Else
                    Return False
                End If
            End If
        Else
            Return True
        End If
    End Function
    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub
    ''' <summary>
    ''' Lays out every control from the client size. For a client height of 371 with 23-pixel
    ''' buttons, the buttons sit at top 345, Bx1 is 337 high and Grid1 292.
    ''' </summary>
    Private Sub RePos()
        Me.SuspendLayout()
        Dim iBtnTop As Integer

        iBtnTop = Me.ClientSize.Height - BtClose.Height - 3

        TxArchivesPath.Width = Me.ClientSize.Width - 135

        BtSelectFolder.Left = Me.ClientSize.Width - 30
        BtSelectFolder.Top = 14

        BtRestore.Left = Me.ClientSize.Width - BtClose.Width - BtRestore.Width - 10
        BtRestore.Top = iBtnTop

        BtClose.Left = Me.ClientSize.Width - BtClose.Width - 5
        BtClose.Top = iBtnTop

        Bx1.Left = 5
        Bx1.Top = 5
        Bx1.Width = Me.ClientSize.Width - 10
        Bx1.Height = Me.ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 45
        Grid1.Width = Bx1.Width - 10
        Grid1.Height = Bx1.Height - 45
        If IsGridFilled Then Grid1.ResizeColumns()

        Me.ResumeLayout(False)
    End Sub
    Private Function GetListFiles() As Boolean
        aDbfFiles = DS.GetNameTables()
        Return True
    End Function
    ''' <summary>
    ''' File is the full archive path and sDbName the target schema. Success rewrites the INI
    ''' DATABASE key and DbName and sets RunReindex; any failure is logged as Er319, the temp folder
    ''' is cleared, and the method returns False.
    ''' </summary>
    Private Function RestoreFile(ByVal File As String, ByVal sDbName As String) As Boolean
        Dim MysqlPath As String
        Dim Registry_ As Registry
        Dim sBat As String = ""
        Dim Proc As Process
        Dim Proc_ As Process

        Directory.CreateDirectory(ExePath & "ARC\")
        Registry_ = New Registry
        MysqlPath = "C:\MySQL\"

        Try
            Dim Arguments As String

            ' The name is placed unquoted into SQL and into batch command lines, so only letters,
            ' digits, "_" and "$" pass; an empty name or e.g. "my-db" throws.
            If Not Regex.IsMatch(sDbName, "^[A-Za-z0-9_$]+$") Then
                Throw New ArgumentException("Invalid database name: " & sDbName)
            End If

            ' "*.*" extracts every file in the archive into the ARC temp folder, where the dump is
            ' looked up by the schema name.
            Arguments = " -o x " & GetShortFileName(File) & " *.* " & GetShortFileName(ExePath & "ARC\")
            Proc = Process.Start("CABARC.EXE", Arguments)

            Do
            Loop Until Proc.HasExited

            ' Without C:\MySQL\BIN, or without the dump, nothing is restored: the Catch below
            ' returns False and the INI and DbName stay as they are.
            If Directory.Exists(MysqlPath & "BIN") Then

                ' The DM connection is closed right after creating the schema, before the batch's
                ' mysqladmin drops and recreates it.
                DM.Execute(String.Format("CREATE DATABASE IF NOT EXISTS {0}", sDbName))
                DM.CloseConnection()

                MysqlPath += "BIN\"

                ' A dump shipped as .zentevel is renamed to .dat so the batch reads one fixed name.
                If System.IO.File.Exists(ExePath & "ARC\" & sDbName & ".zentevel") Then
                    Rename(ExePath & "ARC\" & sDbName & ".zentevel", ExePath & "ARC\" & sDbName & ".dat")
                End If

                If System.IO.File.Exists(ExePath & "ARC\" & sDbName & ".dat") Then

                    ' With no password the -p switch is left out entirely, because a bare -p makes
                    ' the MySQL tools prompt for one.
                    If DbPassWord.Trim = "" Then
                        sBat = "ECHO OFF " & vbCrLf & _
                        "CLS " & vbCrLf & _
                        "ECHO Restoring data is in progress, please wait ..." & vbCrLf & _
                        MysqlPath & "mysqladmin -f drop " & sDbName & " -u" & DbUserId & " -h" & DbServer & vbCrLf & _
                        MysqlPath & "mysqladmin create " & sDbName & " -u" & DbUserId & " -h" & DbServer & vbCrLf & _
                        MysqlPath & "mysql.exe -u" & DbUserId & " -h" & DbServer & " " & sDbName & " < " & """" & ExePath & "ARC\" & sDbName & ".dat" & """"
                    Else
                        sBat = "ECHO OFF " & vbCrLf & _
                        "CLS " & vbCrLf & _
                        "ECHO Restoring data is in progress, please wait ..." & vbCrLf & _
                        MysqlPath & "mysqladmin -f drop " & sDbName & " -u" & DbUserId & " -p" & DbPassWord & " -h" & DbServer & vbCrLf & _
                        MysqlPath & "mysqladmin create " & sDbName & " -u" & DbUserId & " -p" & DbPassWord & " -h" & DbServer & vbCrLf & _
                        MysqlPath & "mysql.exe -u" & DbUserId & " -p" & DbPassWord & " -h" & DbServer & " " & sDbName & " < " & """" & ExePath & "ARC\" & sDbName & ".dat" & """"
                    End If

                    ' The method waits for the batch to exit before clearing the temp folder,
                    ' which still holds the dump the batch reads.
                    If WriteToFile(ExePath & "ARC\" & sDbName & ".bat", sBat) Then
                        Proc_ = Process.Start(ExePath & "ARC\" & sDbName & ".bat")
                        Do
                        Loop Until Proc_.HasExited
                    End If

                Else
                    Throw New FileNotFoundException("No data dump in the archive", ExePath & "ARC\" & sDbName & ".dat")
                End If
            Else
                Throw New DirectoryNotFoundException(MysqlPath & "BIN")
            End If
        Catch ex As Exception
            mse("Er319" & vbCr & ex.ToString)
            ClearTempFolder()
            Return False
        End Try

        ClearTempFolder()

        Dim SIni As FileIni

        SIni = New FileIni
        SIni.LoadINI(IniFilePath & IniFile)
        ' Only after a completed run does the INI point at the restored schema; every failure
        ' above returns before this.
        SIni.SetValue("DATABASE", sDbName)
        SIni.SaveINI(IniFilePath & IniFile)

        DbName = sDbName

        RestoredDbName = sDbName

        RunReindex = True

        Return True
    End Function

    ''' <summary>
    ''' Runs when the form is torn down after a successful restore. The reindex starts against the
    ''' restored schema through a closed DM connection.
    ''' </summary>
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        Grid1.DataSource = Nothing
        ' RunReindex is True only after RestoreFile succeeded, so closing the form without a
        ' restore skips all of this.
        If RunReindex Then
            IsNeedReRun = True
            Try
                If RestoredDbName.Trim.Length > 0 Then
                    DbName = RestoredDbName
                End If

                If DM IsNot Nothing Then
                    DM.CloseConnection()
                End If
                Dim rf As New FrReindex
                ' IsReindex is True only while FrReindex is open modally, and the Catch resets it
                ' if the dialog throws.
                IsReindex = True
                rf.ShowDialog()
                IsReindex = False
                rf.Dispose()

            Catch ex As Exception
                IsReindex = False
                MsgBox("Restore completed, but reindex could not run." & vbCr & vbCr & ex.ToString, MsgBoxStyle.Critical, "Restore")
            End Try
        End If
    End Sub

End Class
