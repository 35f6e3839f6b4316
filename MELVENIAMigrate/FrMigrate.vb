''' <summary>
''' A Windows form that copies a license key file, an ini file and a Documents folder from the
''' folder shown in LbZENTEVEL into the folder shown in LbVertigaPM, renaming the two files to
''' License.key and Conf.ini. The constructor fills in default paths and the two browse buttons let
''' the user replace either one. BtStart_Click does the copying, reporting each missing file in a
''' message box, and hands the folder to the recursive CopyDirectory. The application closes only
''' when all three copies succeed or Exit is pressed.
''' </summary>
Public Class FrMigrate

    Private Sub BtExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExit.Click
        End
    End Sub

    Sub New()

        InitializeComponent()

        ' The destination defaults to the folder the executable runs from.
        Me.LbVertigaPM.Text = My.Application.Info.DirectoryPath.ToString()


        If System.IO.Directory.Exists("c:\VertigaPM") Then
            Me.LbZENTEVEL.Text = "c:\VertigaPM"
        End If

    End Sub

    Private Sub BtStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtStart.Click

        Dim OkCopyLicense As Boolean = False
        Dim OkCoinfFile As Boolean = False
        Dim OkDocfolder As Boolean = False

        ' Nothing is copied unless both paths are non-blank; with a blank path the click does
        ' nothing.
        If Me.LbZENTEVEL.Text.Trim.Length > 0 AndAlso Me.LbVertigaPM.Text.Trim.Length > 0 Then

            If System.IO.File.Exists(Me.LbZENTEVEL.Text.Trim & "\VertigaPM.key") Then
                ' The True argument lets an existing License.key in the destination be
                ' overwritten.
                System.IO.File.Copy(Me.LbZENTEVEL.Text.Trim & "\VertigaPM.key", Me.LbVertigaPM.Text.Trim & "\License.key", True)
                OkCopyLicense = True
            Else
                MsgBox(Me.LbZENTEVEL.Text.Trim & "\VertigaPM.key does not exist")
            End If

            If System.IO.File.Exists(Me.LbZENTEVEL.Text.Trim & "\VertigaPM.ini") Then
                System.IO.File.Copy(Me.LbZENTEVEL.Text.Trim & "\VertigaPM.ini", Me.LbVertigaPM.Text.Trim & "\Conf.ini", True)
                OkCoinfFile = True
            Else
                MsgBox(Me.LbZENTEVEL.Text.Trim & "\VertigaPM.ini does not exist")
            End If

            ' When the source has no Documents folder, no message is shown and OkDocfolder stays
            ' False, so the success message and exit below are skipped.
            If System.IO.Directory.Exists(Me.LbZENTEVEL.Text.Trim & "\Documents") Then
                Try
                    CopyDirectory(Me.LbZENTEVEL.Text.Trim & "\Documents", Me.LbVertigaPM.Text.Trim & "\Documents")
                    OkDocfolder = True
                Catch ex As System.Exception
                    MsgBox(ex.Message)
                End Try
            End If

            If OkCopyLicense AndAlso OkCoinfFile AndAlso OkDocfolder Then
                ' End stops the process at once; on any partial failure the form stays open for
                ' another try.
                MsgBox("Operation completed successfully")
                End
            End If

        End If

    End Sub

    Private Sub CopyDirectory(ByVal sOriginal As String, ByVal sDestination As String)

        ' CreateDirectory does nothing when the destination already exists, so repeat runs merge
        ' into it.
        Dim di As New System.IO.DirectoryInfo(sOriginal)
        System.IO.Directory.CreateDirectory(sDestination)
        Dim fiArr As System.IO.FileInfo()
        Try
            fiArr = di.GetFiles()
        Catch ex As System.UnauthorizedAccessException
            ' If listing the files is refused, the whole folder is skipped, including its
            ' subfolders, leaving only the newly created destination folder.
            Return
        End Try
        For Each fi As System.IO.FileInfo In fiArr
            ' Copy overwrites a file already present in the destination.
            System.IO.File.Copy(fi.FullName, (sDestination & "\") + fi.FullName.Substring(sOriginal.Length), True)
        Next fi

        Dim diArr As System.IO.DirectoryInfo()
        Dim firstError As System.Exception = Nothing

        ' A failure in one subfolder does not stop its siblings; the first failure is raised
        ' to the caller once all of them have been tried.
        Try
            diArr = di.GetDirectories()
            For Each di2 As System.IO.DirectoryInfo In diArr
                Try
                    Me.CopyDirectory(di2.FullName, (sDestination & "\") + di2.FullName.Substring(sOriginal.Length))
                Catch ex2 As System.Exception
                    If firstError Is Nothing Then firstError = ex2
                End Try
            Next di2
        Catch ex As System.Exception
            firstError = ex
        End Try
        ' The rethrown error reaches BtStart_Click's Catch, which shows its message and leaves
        ' OkDocfolder False.
        If firstError IsNot Nothing Then Throw firstError

    End Sub

    Private Sub BtBrowseZENTEVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBrowseZENTEVEL.Click

        Dim Browfolder As New FolderBrowserDialog

        If Browfolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.LbZENTEVEL.Text = Browfolder.SelectedPath
        End If

    End Sub

    Private Sub BtBrowseVertiga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBrowseVertiga.Click

        Dim Browfolder As New FolderBrowserDialog

        If Browfolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.LbVertigaPM.Text = Browfolder.SelectedPath
        End If

    End Sub
End Class
