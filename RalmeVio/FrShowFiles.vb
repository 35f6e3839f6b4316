' Two modal dialogs each collect a file path in TxFile and a type string in TxType. Each closes
' with DialogResult OK only after its checks pass, and leaves the values in the text boxes.
' FrGetNewFileName picks a destination through a save dialog, asks before overwriting and creates
' a missing folder. FrGetDocFile opens a file picker as soon as it is shown and accepts only a
' file that exists. In both, Enter in a text box moves focus onward instead of submitting, and an
' empty field gets focus rather than an error message.
Imports System.IO

Public Class FrGetNewFileName
    ''' <summary>
    ''' Print sets this to True and Save sets it to False before validation runs, and Cancel clears
    ''' it, so after OK it tells the caller which button closed the form. A Print press that fails
    ''' validation leaves it True until another button is pressed.
    ''' </summary>
    Public IsNeedPrint As Boolean

    Private Sub BtSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSelectFolder.Click
        Dim dialog As New SaveFileDialog
        dialog.AddExtension = True
        dialog.CheckFileExists = False
        dialog.CheckPathExists = False
        dialog.FileName = Path.GetFileName(Me.TxFile.Text.Trim)
        dialog.Filter = "Word files (*.DOC)|*.DOC|All files (*.*)|*.*"
        Try
            ' GetDirectoryName throws for text that is not a valid path, so in that case the
            ' dialog opens at its default location.
            dialog.InitialDirectory = Path.GetDirectoryName(Me.TxFile.Text.Trim)
        Catch
            dialog.InitialDirectory = ""
        End Try
        dialog.Title = "Select file for new document"

        If dialog.ShowDialog = DialogResult.OK Then
            Me.TxFile.Text = dialog.FileName
        End If
    End Sub
    Private Sub BtPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        IsNeedPrint = True
        OkClick()
    End Sub
    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        IsNeedPrint = False
        OkClick()
    End Sub
    Private Sub OkClick()
        Me.Cursor = Cursors.WaitCursor
        ' Select Case False runs the first case whose test is False, so TxFile is checked before
        ' TxType and only the first empty field gets focus.
        Select Case False
            Case Me.TxFile.Text.Trim <> ""
                TxFile.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
            Case Me.TxType.Text.Trim <> ""
                TxType.Focus()
                Me.Cursor = Cursors.Default
                Exit Sub
        End Select
        ' A path ending in a separator, such as "C:\Docs\", has no file name, so the form stays
        ' open with no message and only the cursor is restored.
        If Path.GetFileName(Me.TxFile.Text.Trim.ToUpper) <> "" Then
            If FileExist(Me.TxFile.Text.Trim) Then
                If MsgBox("File already exist! Overwrite?", CStl(vbInformation + vbYesNo + vbDefaultButton2), "Save new document") <> MsgBoxResult.Yes Then
                    TxFile.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            ' For a bare name like "a.doc" the folder is "", which Directory.Exists rejects and
            ' CreateDirectory throws on, so the user sees "Folder not found: " followed by
            ' nothing.
            Dim folder As String = Path.GetDirectoryName(TxFile.Text.Trim)
            If Not Directory.Exists(folder) Then
                Try
                    Directory.CreateDirectory(folder)
                Catch ex As Exception
                    MsgBox("Folder not found: " & folder, MsgBoxStyle.Critical, C_MED)
                    TxFile.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End Try
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        IsNeedPrint = False
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub TxFile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxFile.KeyPress
        ' Handled stops the Enter key from reaching the text box, and focus moves forward through
        ' tab stops, wrapping around to the first one.
        If e.KeyChar = vbCr Then
            e.Handled = True
            Me.SelectNextControl(Me.TxFile, True, True, True, True)
        End If
    End Sub
    Private Sub TxType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxType.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
            Me.SelectNextControl(Me.TxType, True, True, True, True)
        End If
    End Sub
End Class

Public Class FrGetDocFile
    ''' <summary>
    ''' s1 becomes the caption, s2 the starting path and s3 the starting type.
    ''' </summary>
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal s3 As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Text = s1
        TxFile.Text = s2
        TxType.Text = s3
        FormNew()
    End Sub
    Public Sub FormNew()
    End Sub
    ''' <summary>
    ''' The picker opens on Shown rather than in the constructor, so it appears over the visible
    ''' form. Cancelling it keeps the path that was passed in, and focus then goes to TxType.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SelectFolderClick()
        Me.Cursor = Cursors.Default
        TxType.Focus()
    End Sub
    Private Sub SelectFolderClick()
        Dim dialog As New OpenFileDialog
        dialog.AddExtension = True
        dialog.CheckFileExists = False
        dialog.CheckPathExists = False
        ' All files is listed first, so it is the filter selected when the picker opens, unlike
        ' the save form where Word files comes first.
        dialog.Filter = "All files (*.*)|*.*|Word files (*.DOC)|*.DOC"
        Try
            ' GetFileName throws on invalid path characters, so the picker then starts with no
            ' file name instead of failing.
            dialog.FileName = Path.GetFileName(Me.TxFile.Text.Trim)
        Catch
            dialog.FileName = ""
        End Try
        Try
            dialog.InitialDirectory = Path.GetDirectoryName(Me.TxFile.Text.Trim)
        Catch
            dialog.InitialDirectory = ""
        End Try
        dialog.Title = "Select file"

        If dialog.ShowDialog = DialogResult.OK Then
            Me.TxFile.Text = dialog.FileName
        End If
    End Sub
    Private Sub BtSelectFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSelectFolder.Click
        SelectFolderClick()
        TxType.Focus()
    End Sub
    Private Sub BtAddClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        OkClick()
    End Sub
    Private Sub OkClick()
        Select Case False
            Case Me.TxFile.Text.Trim <> ""
                TxFile.Focus()
                Exit Sub
            Case Me.TxType.Text.Trim <> ""
                TxType.Focus()
                Exit Sub
        End Select
        ' Unlike the save form, a path with no file name just leaves this form open, and the
        ' cursor is never changed here.
        If Path.GetFileName(Me.TxFile.Text.Trim.ToUpper) <> "" Then
            If Not FileExist(Me.TxFile.Text.Trim) Then
                MsgBox("Cannot found file!", CStl(vbInformation), "Add new document")
                TxFile.Focus()
                Exit Sub
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub TxFileKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxFile.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
            Me.SelectNextControl(Me.TxFile, True, True, True, True)
        End If
    End Sub
    Private Sub TxTypeKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxType.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
            Me.SelectNextControl(Me.TxType, True, True, True, True)
        End If
    End Sub
End Class
