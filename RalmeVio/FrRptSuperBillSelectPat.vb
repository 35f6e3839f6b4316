''' <summary>
''' Dialog that loads the patients allowed by the current user's provider filter into a checkbox
''' grid and hands the checked patient IDs back through IdPatients. The constructor runs FormNew,
''' which loads the rows, binds the grid columns and lays out the controls. The Shown event then
''' moves focus to the grid. OK clears IdPatients and refills it, so the caller must create that
''' list before showing the form. Close returns Cancel and leaves the list untouched.
''' </summary>
Public Class FrRptSuperBillSelectPat

    Public IdPatients As ArrayList

#Region " Private Declarations "

    ''' <summary>
    ''' Guards RePos so that ResizeColumns runs only after GridInit has bound the columns, because
    ''' Resize can fire during construction before that.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private dvPat As DataView
    Private IsLoaded As Boolean

#End Region

#Region " Form new,load,close "

    Public Sub New()

        InitializeComponent()
        FormNew()

    End Sub

#End Region

#Region " Create form "

    Private Sub FormNew()

        Me.Cursor = Cursors.WaitCursor
        SuspendLayout()

        Me.Text = "Select Patients"
        SetSize(620, 410, 610, 138)

        Left += GetRandPos()
        Top += GetRandPos()
        PcUgol.Image = IC.Ugol

        'находим и заполняем грид
        If LoadData() Then
            GridInit()
        End If

        ' Runs after GridInit so that IsGridFilled is already True and the columns are sized to
        ' the starting client area.
        RePos()

        WaitDelete()
        ResumeLayout(False)

    End Sub
    Private Sub FormShown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Puts the cursor on column 1 (PAN, just after the _SELECT checkbox) of the current row,
        ' and is skipped when the grid has no current row.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Cursor = Cursors.Default
        Grid1.Focus()

    End Sub
#End Region

#Region " Form check and delete "

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click

        DialogResult = DialogResult.Cancel
        Close()

    End Sub
    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        'проверяем наличие выделенных пациентов
        If DM.IsSomeSelected(dvPat) Then
            'заполняем Id для печати
            IdPatients.Clear()
            ' Walks dvPat in view order, which GridInit sorted by LASTNAME, so the IDs are added
            ' in last-name order.
            For i As Integer = 0 To dvPat.Count - 1
                If CBool(dvPat.Item(i).Item("_SELECT")) Then
                    IdPatients.Add(CInt(dvPat.Item(i).Item("ID")))
                End If
            Next
            DialogResult = DialogResult.OK
            Close()
        Else
            MessageBox.Show("Please select Patient to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Leaves the dialog open and IdPatients unchanged, so the user can check rows and try
            ' again.
            Exit Sub
        End If

    End Sub

#End Region

#Region " Other BT "

    Private Sub BtCheckAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

#End Region

#Region " Grid Load "

    Private Function LoadData() As Boolean
        Dim sql As String

        IsLoaded = False
        ' Phone values equal to the empty input mask come back as 24 spaces, so the grid shows
        ' blanks. SC.GetUserFilterIn supplies the rest of the IDPHYSPROV condition.
        sql = ("select PATIENT1.ID, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, " _
             & "PATIENT1.PAN, PATIENT2.DOB, " _
             & "if(trim(PATIENT2.HOMEPHONE)='(   )    -',space(24),PATIENT2.HOMEPHONE) as HOMEPHONE, " _
             & "if(trim(PATIENT2.WORKPHONE)='(   )    -     ext',space(24),PATIENT2.WORKPHONE) as WORKPHONE " _
             & "from PATIENT1, PATIENT2 " _
             & "where PATIENT1.ID=PATIENT2.ID and PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn() & " " _
             & "order by LASTNAME,FIRSTNAME,DOB")

        'загружаем данные
        dvPat = DM.GetData(sql)

        'добавляем визуальную колонку
        dvPat.Table.Columns.Add("_SELECT", GetType(Boolean))

        ' The new column holds DBNull in existing rows, so every row is set to False. This keeps
        ' CBool in BtOk_Click from failing on unchecked rows.
        For Each iRow As DataRow In dvPat.Table.Rows
            iRow("_SELECT") = False
        Next

        IsLoaded = True
        Return True

    End Function

#End Region

#Region " RePos and Set Grid1 "

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        RePos()

    End Sub

    Private Sub RePos()

        Me.SuspendLayout()

        ' The buttons sit 3 px above the bottom edge. For example, with a client height of 380 and
        ' a button height of 23, the top is 354.
        Dim myBtTop As Integer = ClientSize.Height - BtClose.Height - 3
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtCheckAll.Left = 5
        BtCheckAll.Top = myBtTop

        ' Places OK to the left of Close with a 5 px gap, and Close keeps a 5 px right margin.
        BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10
        BtOk.Top = myBtTop

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = myBtTop

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' Example: 380 - 23 - 11 gives 346 px, which leaves room for the button row below the box.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        If IsGridFilled Then Grid1.ResizeColumns()

        Me.ResumeLayout(False)

    End Sub

    Private Sub GridInit()

        ' The table style applies only when MappingName matches the loaded table's name.
        Grid1.TableStyles.Item(0).MappingName = dvPat.Table.TableName
        Grid1.AddBoolColumn("_SELECT", "", 20, False)
        Grid1.AddTextColumn("PAN", "PAN", 65)
        Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
        Grid1.AddTextColumn("DOB", "Birthday", 65)
        Grid1.AddTextColumn("HOMEPHONE", "Home Phone", 95)
        Grid1.AddTextColumn("WORKPHONE", "Work Phone", 135)
        ' A width of 0 hides ID while keeping it bound, so BtOk_Click can read it from each row.
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True
        ' Replaces the SQL ordering with a sort on last name only.
        dvPat.Sort = "[LASTNAME]"
        dvPat.AllowNew = False
        dvPat.AllowDelete = False
        Grid1.DataSource = dvPat

        Grid1.SelectRow(0)

        IsGridFilled = True

    End Sub

    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles MyBase.HandleDestroyed
        ' Unbinds the grid from the view when the window handle goes away.
        Grid1.DataSource = Nothing
        dvPat = Nothing
    End Sub

#End Region

End Class
