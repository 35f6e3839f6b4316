''' <summary>
''' Shows one patient's notes in a multi-select grid, with buttons to edit, add, delete, copy and
''' print them. Both constructors end in FormNew, which sets the title and binds the grid through
''' GridInit. FormNew then enables the four editing buttons from the ENPATIENT right and lays the
''' form out. Deletes and copies go through DM.Notes and DM, then call RF.RefreshData(RF.C_Notes),
''' and ReLoadData rebuilds the grid. IsLoaded is set only at the end of GridInit, and RePos and the
''' type handler do nothing until it is set. When the handle is destroyed, the grid is unbound, the
''' notes list is cleared and the form is passed to RF.Close.
''' </summary>
Public Class FrNotes
    Inherits bsFormRf


    Private IsGridFilled As Boolean
    Private Notes As arNotes

    Private IdPatient As Integer
    Private PatFullName As String

    ''' <summary>
    ''' With this constructor IdPatient stays 0 and PatFullName stays empty, so the title reads
    ''' "Notes Data for " and the grid asks for the notes of patient 0.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(ByVal nIdPatient As Integer, _
                   ByVal sFullName As String)
        ' The fields are set before FormNew runs because FormNew reads them for the title and for
        ' the notes query in GridInit.
        IdPatient = nIdPatient
        PatFullName = sFullName

        InitializeComponent()

        FormNew()
    End Sub


    Private Sub FormNew()
        Me.SuspendLayout()

        Cursor = Cursors.Default

        PcUgol.Image = IC.Ugol

        Left += GetRandPos()
        Top += GetRandPos()

        SetSize(600, 396, 583, 140)

        Text = "Notes Data for " + PatFullName

        ' LoadData always returns True, so GridInit always runs here. It has to run before RePos,
        ' because RePos does nothing until GridInit has set IsLoaded.
        If LoadData() Then
            GridInit()
        End If
        SetControls()

        RePos()

        WaitDelete()
        Me.ResumeLayout(False)
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default

        Grid1.Focus()
    End Sub


    Private Sub SetControls()
        ' All four editing buttons depend on the same ENPATIENT CanEdit right, while Print and
        ' Close stay enabled.
        BtEdit.Enabled = SC.GetRight("ENPATIENT").CanEdit
        BtAdd.Enabled = SC.GetRight("ENPATIENT").CanEdit
        BtDelete.Enabled = SC.GetRight("ENPATIENT").CanEdit
        BtCopy.Enabled = SC.GetRight("ENPATIENT").CanEdit
    End Sub


    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub
    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        EditItem()
    End Sub
    ''' <summary>
    ''' Opens a separate FrNoteEdit for each selected row, in SelectedRows order.
    ''' </summary>
    Private Sub EditItem()
        If Grid1.IsSomeSelected() Then
            For N1 As Integer = 0 To Grid1.SelectedRows.Count - 1
                Dim FrNo As New FrNoteEdit(Grid1.SelectedRows(N1).DataBoundItem, IdPatient)
                RF.Run(FrNo, False)
            Next N1
        End If
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        ' Hands a fresh note from DM.Notes to FrSelectTemplate along with the patient id; this
        ' form saves nothing itself here.
        Dim FrTemplate As New FrSelectTemplate(DM.Notes.GetNewNote(), IdPatient)
        RF.Run(FrTemplate)
    End Sub
    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click

        If Grid1.IsSomeSelected() Then
            ' A single selection is confirmed by the note's Code. A multiple selection is
            ' confirmed by a count, so three rows give "Are you sure you want to delete 3 notes?".
            ' In both cases RefreshData runs once, after the deletes.
            If Grid1.SelectedRows.Count = 1 Then
                Dim sNote As String = CType(Grid1.SelectedRows(0).DataBoundItem, arNotes.drNote).Code

                If MsgBox(CS_DELETE + "Note: " + sNote + " ?", CStl(292), CS_DELETE + "Notes") = C_MB_YES Then
                    DM.Notes.DeleteRow(Grid1.SelectedRows(0).DataBoundItem)

                    RF.RefreshData(RF.C_Notes)
                End If
            Else
                If MsgBox("Are you sure you want to delete " + Grid1.SelectedRows.Count.ToString + " notes?", CStl(308), CS_DELETE + "Notes") = C_MB_YES Then
                    For N1 As Integer = 0 To Grid1.SelectedRows.Count - 1
                        DM.Notes.DeleteRow(Grid1.SelectedRows(N1).DataBoundItem)
                    Next N1

                    RF.RefreshData(RF.C_Notes)
                End If
            End If
        End If
    End Sub
    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        Dim Para As New RptPatNotes.RptParams()
        Para.IdPatient = IdPatient
        Para.PatFullName = PatFullName
        Para.Notes = New arNotes

        ' The selection is not checked first. With no rows selected, Para.Notes stays empty and
        ' the check below skips the report. Each note's text lines are fetched into the item just
        ' added, ItemLast.
        For N1 As Integer = 0 To Grid1.SelectedRows.Count - 1
            Dim drNote As arNotes.drNote = Grid1.SelectedRows(N1).DataBoundItem
            Para.Notes.AddNote(drNote)
            Para.Notes.ItemLast.TextLines = DM.GetTextLines(Para.Notes.ItemLast.Id)
        Next
        If Para.Notes.Count > 0 Then
            Dim R As New RptPatNotes(Para)
            R.RunReport()
        End If

    End Sub
    Private Sub BtCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCopy.Click
        If Grid1.IsSomeSelected Then
            ' Exit For means only the first selected row is copied and opened. Id is set to 0
            ' before SaveRow, and SaveTextLines uses the Id that drNew holds after SaveRow, so the
            ' save order matters.
            For N1 As Integer = 0 To Grid1.SelectedRows.Count - 1
                Dim drNote As arNotes.drNote = Grid1.SelectedRows(N1).DataBoundItem
                Dim drNew As arNotes.drNote = DM.Notes.GetNewNote()
                drNote.TextLines = DM.GetTextLines(drNote.Id)
                drNote.CopyTo(drNew)
                drNew.Id = 0
                DM.Notes.SaveRow(drNew)
                DM.SaveTextLines(drNew.Id, drNew.TextLines)
                RF.RefreshData(RF.C_Notes)
                Dim FrNoteEdit As New FrNoteEdit(drNew, IdPatient)
                RF.Run(FrNoteEdit, False)
                Exit For
            Next
        End If
    End Sub
    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Character 13 is Enter. Marking it handled keeps the grid from also acting on the key,
        ' and Enter opens the editor just like a double-click.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, and it does nothing until GridInit has set IsLoaded.
    ''' </summary>
    Private Sub CmType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsLoaded Then
            GridInit()
            SetControls()
            RePos()
        End If
    End Sub


    '-------------------------------------------------------------------------------
    ' RePos()
    '-------------------------------------------------------------------------------
    Private Sub FormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub
    ''' <summary>
    ''' Buttons are laid out left to right from x=5 with 5-pixel gaps, at B = client height -
    ''' BtClose.Height - 3. Close is pinned to the right and Print sits just left of it. For
    ''' example, with a client height of 360 and a button height of 25, B is 332 and BxGrid gets
    ''' 360-25-11 = 324, so the box ends at 329, 3 pixels above the buttons.
    ''' </summary>
    Public Overrides Sub RePos()
        If IsLoaded Then
            Dim B As Integer
            Dim L As Integer

            Me.SuspendLayout()

            B = ClientSize.Height - BtClose.Height - 3
            L = 5

            PcUgol.Top = ClientSize.Height - PcUgol.Height
            PcUgol.Left = ClientSize.Width - PcUgol.Width

            BtEdit.Left = L
            BtEdit.Top = B
            L += BtEdit.Width + 5

            BtAdd.Left = L
            BtAdd.Top = B
            L += BtAdd.Width + 5

            BtDelete.Left = L
            BtDelete.Top = B
            L += BtDelete.Width + 5

            BtCopy.Left = L
            BtCopy.Top = B
            L += BtCopy.Width + 5


            BtClose.Left = ClientSize.Width - BtClose.Width - 5
            BtClose.Top = B

            BtPrint.Left = BtClose.Left - BtPrint.Width - 5
            BtPrint.Top = B


            BxGrid.Left = 5
            BxGrid.Top = 5
            BxGrid.Width = ClientSize.Width - 10
            BxGrid.Height = ClientSize.Height - BtClose.Height - 11

            Grid1.Left = 10
            Grid1.Top = 10
            Grid1.Width = BxGrid.Width - 10
            Grid1.Height = BxGrid.Height - 10


            Me.ResumeLayout(False)
        End If
    End Sub
    Public Overrides Sub ReLoadData()
        GridInit()
    End Sub


    Private Function LoadData() As Boolean
        ' Sets only the IsUseDataNotes flag; the notes themselves are queried in GridInit.
        IsUseDataNotes = True

        Return True
    End Function

    '-------------------------------------------------------------------------------
    ' Init & Fill Grids
    '-------------------------------------------------------------------------------
    Private Sub GridInit()
        IsGridFilled = False

        ' Notes are fetched again on every call, and ClearAll drops the old columns before they
        ' are added again, so ReLoadData shows current data.
        Notes = DM.Notes.GetNotes(IdPatient)

        Grid1.ClearAll()

        Grid1.MultiSelect = True

        Grid1.AddColumnId("ID")

        Grid1.AddColumnText("STRDOS", "Dos", 70)
        Grid1.AddColumnText("CODE", "Name", 100)
        Grid1.AddColumnText("NOTE", "Note")

        Grid1.DataSource = Notes
        Grid1.Run(False)

        IsGridFilled = True

        ' RePos and CmType_SelectedIndexChanged both depend on this flag.
        IsLoaded = True
    End Sub
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' The grid is unbound before Notes is cleared, so clearing the list does not reach a bound
        ' grid.
        Grid1.DataBindings.Clear()

        Grid1.DataSource = Nothing

        If Notes IsNot Nothing Then
            Notes.Clear()
            Notes = Nothing
        End If

        RF.Close(Me)
    End Sub


End Class
