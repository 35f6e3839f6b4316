' Edits or creates one patient note. Either constructor supplies the note, then FormNew titles and
' sizes the form and calls LoadData, which fills the date list from the patient's claims and the
' text from a template file or from stored lines. SaveData copies the controls back into the note
' and stores it; the print button copies the same fields into a one-note report without storing
' anything. CmDOS starts with "No Date", so claim row i in dvClaims sits at combo index i + 1.
Option Explicit On


Public Class FrNoteEdit
    Private IsGridFilled As Boolean
    Private IdPatient As Integer
    Private Note As arNotes.drNote
    ''' <summary>
    ''' The patient's claims (ID, DOS), ordered by DOS; every lookup into it subtracts one from the
    ''' combo index.
    ''' </summary>
    Private dvClaims As DataView

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        ' A new note, as FrNotes adds one, for FormNew to read.
        Note = New arNotes.drNote()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub
    Public Sub New(ByVal oNote As arNotes.drNote, ByVal nIdPatient As Integer)
        MyBase.New()
        Note = oNote
        IdPatient = nIdPatient
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub
#End Region

    Private Sub FormNew()
        SuspendLayout()
        Cursor = Cursors.Default

        Left = Left + Main.GetRandPos
        Top = Top + Main.GetRandPos
        SetSize(600, 540, 583, 375)
        ' An Id of 0 marks a note with no stored row and picks the title.
        If Note.Id = 0 Then
            Text = "Add New Note"
        Else
            Text = "Edit Note"
        End If
        ' Loading runs while layout is suspended, so filling the controls does not lay the form
        ' out again for each change.
        LoadData()
        SetControls()
        RePos()
        ResumeLayout()
        Main.WaitDelete()
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        TxNote.Focus()
    End Sub
    Private Sub SetControls()
        ' Only Save depends on the ENPATIENT edit right; Print and AutoComplete stay enabled.
        BtSave.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub
    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' A negative index means nothing is chosen, so focus goes back to the list and nothing is
        ' saved.
        If CmDOS.SelectedIndex < 0 Then CmDOS.Focus() : Exit Sub
        If SaveData() Then Close()
    End Sub
    Private Sub BtPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        ' Same field copy as SaveData, with a guard for dvClaims being Nothing; "No Date" or no
        ' claims gives DOS 12/30/1899 and claim 0.
        If Not dvClaims Is Nothing Then
            If dvClaims.Count > 0 AndAlso CmDOS.SelectedIndex > 0 Then
                Note.DOS = dvClaims(CmDOS.SelectedIndex - 1)("DOS")
                Note.IdClaim = dvClaims(CmDOS.SelectedIndex - 1)("ID")
            Else
                Note.DOS = #12/30/1899#
                Note.IdClaim = 0
            End If
        Else
            Note.DOS = #12/30/1899#
            Note.IdClaim = 0
        End If
        Note.IdPatient = IdPatient
        Note.Code = TxType.Text.Trim
        Note.Note = TxNote.Text.Trim
        ' FilePath is not set and nothing is stored, but the Note object itself keeps these
        ' changed values.
        Note.TextLines = TxPreview.Text
        Dim list As New RptPatNotes.RptParams
        list.IdPatient = IdPatient
        list.PatFullName = Note.PatFullName
        list.Notes = New arNotes
        list.Notes.AddNote(Note)
        Dim MyReport As New RptPatNotes(list)
        MyReport.RunReport()
    End Sub
    Private Sub BtAutoComplete_Click(sender As Object, e As EventArgs) Handles BtAutoComplete.Click
        Dim frm As New FrAutoCompletes
        If Main.RF.RunModal(frm) = DialogResult.OK Then
            Dim Aux As arAutoCompletes.drAutoComplete = frm.RetAutoCompl
            TxPreview.InsertAutoComplete(Aux)
        End If
        ' Disposed whatever the dialog returned.
        frm.Dispose()
        frm = Nothing
    End Sub
    Private Function LoadData() As Boolean
        CmDOS.Items.Clear()
        CmDOS.Items.Add("No Date")
        CmDOS.DropDownStyle = ComboBoxStyle.DropDownList
        dvClaims = Main.DM.GetData("select ID,DOS from CLAIMS where IDPATIENT=" & IdPatient.ToString & " order by DOS")
        Dim i As Integer
        Dim iSel As Integer = 0
        ' Example: if the claims have IDs 7 and 9 and Note.IdClaim is 9, iSel becomes 2 and the
        ' second date is shown; with no match it stays at 0, "No Date".
        For i = 0 To dvClaims.Count - 1
            With dvClaims(i)
                CmDOS.Items.Add(.Item("DOS"))
                If Note.IdClaim = CInt(.Item("ID")) Then iSel = i + 1
            End With
        Next
        CmDOS.SelectedIndex = iSel

        TxNote.Text = Note.Note
        TxNote.MaxLength = 50
        If Note.Id <> 0 Then
            TxType.Text = Note.Code
        End If
        TxPreview.MaxLength = 999999
        Dim FileName As String = Main.US.LsPathFileWordTemplates & Note.FileName.Trim
        ' A new note takes its text from its template file and a stored note reads its lines by
        ' Id. A missing template shows a message and returns early, leaving the preview empty.
        If Note.IsNew Then
            If Not Main.IsFileExist(FileName) Then MsgBox(Main.CS_NOTFOUND & FileName, MsgBoxStyle.Exclamation, Main.C_ZENTEVEL) : IsLoaded = True : Return True
            Dim FileTxt As New FileTxt(Main.US.LsPathFileWordTemplates, Note.FileName.Trim)
            If FileTxt.ReadFile Then
                TxPreview.Text = FileTxt.TextLines
                ' The template's FileNote fills TxType only when the Id is 0; otherwise the Code
                ' set above stays.
                If Note.Id = 0 Then
                    TxType.Text = FileTxt.FileNote
                End If
            End If
            FileTxt.Dispose()
            FileTxt = Nothing
        Else
            Note.TextLines = Main.DM.GetTextLines(Note.Id)
            TxPreview.Text = Note.TextLines
        End If
        Return True
    End Function

    Private Function SaveData() As Boolean
        If CmDOS.SelectedIndex > 0 Then
            Note.DOS = dvClaims(CmDOS.SelectedIndex - 1)("DOS")
            Note.IdClaim = dvClaims(CmDOS.SelectedIndex - 1)("ID")
        Else
            Note.DOS = #12/30/1899#
            Note.IdClaim = 0
        End If
        Note.IdPatient = IdPatient
        Note.Code = TxType.Text.Trim
        Note.Note = TxNote.Text.Trim
        ' The normalised folder is written back to the user settings before it becomes the note's
        ' FilePath.
        Main.US.LsPathFileWordTemplates = Main.CheckFolderPath(Main.US.LsPathFileWordTemplates)
        Note.FilePath = Main.US.LsPathFileWordTemplates
        Note.TextLines = TxPreview.Text
        Main.DM.Notes.SaveRow(Note)
        ' Text lines are stored under Note.Id as it stands after SaveRow.
        Main.DM.SaveTextLines(Note.Id, Note.TextLines)
        Main.RF.RefreshData(Main.RF.C_Notes)
        Return True
    End Function

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub
    Public Overrides Sub RePos()
        Me.SuspendLayout()
        ' Example: with a client height of 500 and 23-pixel buttons, the button row top is 474.
        Dim aTop As Integer = ClientSize.Height - BtClose.Height - 3
        Dim aLeft As Integer = 5

        Me.BtPrint.Left = 5
        Me.BtPrint.Top = aTop
        aLeft = aLeft + Me.BtPrint.Width + 5

        BtAutoComplete.Left = aLeft
        BtAutoComplete.Top = aTop

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = aTop

        ' Save is placed using Close's width, not its own.
        BtSave.Left = BtClose.Left - BtClose.Width - 5
        BtSave.Top = aTop

        Bx2.Left = 5
        Bx2.Top = 5
        Bx2.Width = ClientSize.Width - 10
        Bx2.Height = ClientSize.Height - BtClose.Height - 11

        TxPreview.Left = 15
        TxPreview.Height = ClientSize.Height - 155
        TxPreview.Width = ClientSize.Width - 30
        Me.ResumeLayout(False)
    End Sub
    Public Overrides Sub ReLoadData()
        ' Clears and refills the date list and resets the text fields from the Note object.
        LoadData()
    End Sub
    Private Sub Form_HandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        If Not Note Is Nothing Then
            Note = Nothing
        End If
        ' Deregisters the form from Main.RF when its window handle goes away.
        Main.RF.Close(Me)
    End Sub
End Class
