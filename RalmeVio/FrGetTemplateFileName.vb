''' <summary>
''' Collects a template folder and file name, with the folder typed or picked from a folder browser.
''' OK closes with DialogResult.OK only when both fields are non-blank and, if a file already exists
''' at the combined path, the user agrees to overwrite it. Cancel closes with DialogResult.Cancel.
''' Enter in either text box moves focus on.
''' </summary>
Public Class FrGetTemplateFileName

    Private Sub BtSelectFolder_Click(sender As Object, e As EventArgs) Handles BtSelectFolder.Click
        Dim fd As FolderBrowserDialog = New FolderBrowserDialog

        ' The browser opens at the typed path, trimmed.
        fd.SelectedPath = TxPath.Text.Trim

        fd.ShowNewFolderButton = True
        fd.Description = "Select folder for templates"
        If fd.ShowDialog() = DialogResult.OK Then
            TxPath.Text = Main.CheckFolderPath(fd.SelectedPath)
        End If

    End Sub

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        If TxPath.Text.Trim = "" Then
            TxPath.Focus()
            Exit Sub
        End If

        If TxFile.Text.Trim = "" Then
            TxFile.Focus()
            Exit Sub
        End If

        ' The file name is appended directly to whatever Main.CheckFolderPath returns for the
        ' trimmed folder.
        If Main.FileExist(Main.CheckFolderPath(TxPath.Text.Trim) & TxFile.Text.Trim) Then
            ' Any answer other than Yes keeps the dialog open, with focus back on the path.
            If MsgBox("File already exist! Overwrite?", Main.CStl(48 + 256 + 4), "Add new template") <> vbYes Then
                TxPath.Focus()
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub TxPath_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxPath.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ' Enter is swallowed and focus moves to the next tab-stop control, wrapping past the
            ' last one.
            SelectNextControl(TxPath, True, True, True, True)
            Exit Sub
        End If
    End Sub


    Private Sub TxFile_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxFile.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SelectNextControl(TxFile, True, True, True, True)
            Exit Sub
        End If
    End Sub


End Class
