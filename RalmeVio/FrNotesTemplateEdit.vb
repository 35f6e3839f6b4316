''' <summary>
''' Creates or edits a text template file and its note in the folder held in
''' US.LsPathFileWordTemplates. Both constructors run FormNew, which sets the title, reads the file
''' through FileTxt, sets the name box for add or edit mode and lays out the controls. File.Id picks
''' the mode throughout: zero means a new file. Saving turns the name into a .txt file name, writes
''' the text and note through a new FileTxt, then asks RF to refresh its file data before the form
''' closes.
''' </summary>
Public Class FrNotesTemplateEdit
   Inherits bsFormRf
#Region "Declarations"
   ''' <summary>
   ''' The record being edited. SaveData writes the cleaned file name back into it.
   ''' </summary>
   Dim File As arFiles.drFile
#End Region

   Public Sub New()
      InitializeComponent()
      FormNew()
   End Sub
   Public Sub New(ByVal oFile As arFiles.drFile)
      File = oFile
      InitializeComponent()
      FormNew()
   End Sub
#Region "FormEvents"
   Private Sub FormNew()
      SuspendLayout()
      Me.Cursor = Cursors.Default
      PcUgol.Image = IC.Ugol
      Left += GetRandPos()
      Top += GetRandPos()
      SetSize(600, 396, 280, 210)
      ' Any nonzero Id counts as True here, so every existing record gets the edit title.
      If File.Id Then
         Text = "Edit Template file"
      Else
         Text = "Add New Template file"
      End If
      LoadData()
      SetControls()
      RePos()
      WaitDelete()
      ResumeLayout(False)
   End Sub
   Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
      Me.Cursor = Cursors.Default
      If File.Id = 0 Then
         TxFileName.Focus()
      Else
         TxNote.Focus()
      End If
   End Sub
   Private Sub SetControls()
      ' Only a new record may type a name. An existing one keeps the loaded name, so saving
      ' targets that same file name.
      If File.Id = 0 Then
         TxFileName.ReadOnly = False
      Else
         TxFileName.ReadOnly = True
      End If
   End Sub
   Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
      If SaveData() Then Me.Close()
   End Sub
   Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
      Me.Close()
   End Sub
   Private Function SaveData() As Boolean
      Dim oFile As FileTxt
      ' A blank name stops the save and keeps the form open, because BtSave_Click closes only on
      ' True.
      If TxFileName.Text.Trim = "" Then Return False
      ' For example, "notes" becomes "notes.txt". A name that already holds ".txt" anywhere, in
      ' any case, is left for CheckFileExtention.
      If TxFileName.Text.Trim.ToUpper.IndexOf(".TXT") < 0 Then TxFileName.Text = TxFileName.Text.Trim & ".txt"
      TxFileName.Text = CheckFileExtention(TxFileName.Text, ".TXT")
      TxFileName.Text = CheckFileName(TxFileName.Text)
      File.Name = TxFileName.Text.Trim
      US.LsPathFileWordTemplates = CheckFolderPath(US.LsPathFileWordTemplates)
      oFile = New FileTxt(US.LsPathFileWordTemplates, TxFileName.Text.Trim)
      With oFile
         .TextLines = TxPreview.Text
         .FileNote = TxNote.Text.Trim
         .IsNote = True
         .SaveFile()
         .Dispose()
      End With
      ' Other views reload their file data so the saved template shows there.
      RF.RefreshData(RF.C_Files)
      Return True
   End Function
   Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
      RePos()
   End Sub
   Public Overrides Sub RePos()
      ' Resize can fire before LoadData has run. FormNew calls RePos again once IsLoaded is set.
      If Not IsLoaded Then Return
      SuspendLayout()
      ' For example, a client height of 360 with a 23-pixel button gives y = 334.
      Dim y As Integer = Me.ClientSize.Height - BtClose.Height - 3
      PcUgol.Top = Me.ClientSize.Height - PcUgol.Height
      PcUgol.Left = Me.ClientSize.Width - PcUgol.Width
      TxFileName.Width = Me.ClientSize.Width - 65
      TxNote.Width = Me.ClientSize.Width - 65
      BtClose.Left = Me.ClientSize.Width - BtClose.Width - 5
      BtClose.Top = y

      ' Save is placed one Close-button width plus 5 pixels to the left of Close.
      BtSave.Left = BtClose.Left - BtClose.Width - 5
      BtSave.Top = y
      BxGrid.Left = 5
      BxGrid.Top = 5
      BxGrid.Width = Me.ClientSize.Width - 10
      BxGrid.Height = Me.ClientSize.Height - BtClose.Height - 11
      TxPreview.Left = 15
      TxPreview.Width = BxGrid.Width - 20
      TxPreview.Height = BxGrid.Height - 100

      ResumeLayout(False)
   End Sub
   Public Overrides Sub ReLoadData()
   End Sub
   Private Function LoadData() As Boolean
      TxPreview.MaxLength = 999999
      ' The folder and name are joined with no separator added.
      Dim FileFullName As String = US.LsPathFileWordTemplates + File.Name.Trim
      TxFileName.Text = File.Name.Trim
      If File.Id = 0 Then
         IsLoaded = True
         Return True
      End If
      ' A missing file is warned about and the form drops into add mode. SetControls runs after
      ' this, so the name box becomes editable.
      If Not IsFileExist(FileFullName) Then
         MsgBox(CS_NOTFOUND + FileFullName, vbExclamation, C_ZENTEVEL)
         File.Id = 0
         IsLoaded = True
         Return True
      End If
      Dim oFile As FileTxt = New FileTxt(US.LsPathFileWordTemplates, File.Name)
      With oFile
         ' If reading fails, the text and note stay empty but the form still counts as loaded.
         If .ReadFile Then
            TxPreview.Text = .TextLines
            TxNote.Text = .FileNote
         End If
         .Dispose()
         oFile = Nothing
      End With
      IsLoaded = True
      Return True
   End Function
   ''' <summary>
   ''' RF is told this form is gone once its window handle is destroyed.
   ''' </summary>
   Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
      RF.Close(Me)
   End Sub
#End Region

End Class
