''' <summary>
''' Lets the user tick one or more patients in a grid and hands their ids back to the caller. The
''' constructor loads every patient with provider and active primary and secondary insurance codes,
''' adds an unticked "_SELECT" column to the loaded table, and binds the view sorted by last name to
''' the grid. Next copies the ID of each ticked row into IdPatients in view order and closes with
''' OK, while Close returns Cancel. IdPatients must already hold a list before Next is clicked,
''' because it is cleared and refilled here, not created.
''' </summary>
Public Class FrDocsSelectPat

  Public IdPatients As ArrayList
  Private IsGridFilled As Boolean
  Private dvPatient As DataView

  Public Sub New()
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call
    FormNew()   ' Инициализация
  End Sub

  Private Sub FormNew()

    Me.Cursor = Cursors.WaitCursor ' Курсор в режим ожидания
    Me.SuspendLayout()     ' Приостанавливаем перерисовку

    Text = "Select Patient"
    SetSize(550 + 110, 400 + 95, 100 + 550, 138)
    PcUgol.Image = IC.Ugol

    Me.Left += GetRandPos()
    Me.Top += GetRandPos()

    ' LoadData always returns True, so GridInit always runs and the grid is bound before the first
    ' RePos.
    If LoadData() Then GridInit()
    RePos()
    WaitDelete()
    Me.ResumeLayout(False)
  End Sub

  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' Устанавливаем текущую ячейку
    If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)

    ' The wait cursor set in FormNew stays until the form is actually shown.
    Me.Cursor = Cursors.Default ' Возвращаем курсор
    Grid1.Focus()
  End Sub

  Private Sub BtCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Close()
  End Sub


  Private Sub BtNextClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNext.Click
    ' No list is built and the dialog stays open unless at least one row is ticked.
    If Not DM.IsSomeSelected(dvPatient) Then MessageBox.Show("Please select patients.", C_ZENTEVEL, MessageBoxButtons.OK, MessageBoxIcon.Information) : Return
    ' Делаем список выбранных
    IdPatients.Clear()
    ' Indexing the view rather than the table keeps the ids in the displayed LASTNAME order.
    For i As Integer = 0 To dvPatient.Count - 1
      If CBool(dvPatient(i)("_SELECT")) Then IdPatients.Add(CInt(dvPatient(i)("ID")))
    Next
    DialogResult = System.Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private Function LoadData() As Boolean
    ' The left joins keep patients with no provider or no active insurance, and IFNULL turns a
    ' missing insurance code into an empty string; PCODE can still be null. A patient with more
    ' than one active Primary or Secondary record appears once per combination.
    dvPatient = DM.GetData("select PATIENT1.ID,PATIENT1.PAN,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,P.CODE as PCODE,IFNULL(PI.CODE,'') AS _INSURANCE,IFNULL(SI.CODE,'') AS _SECONDARY, PATIENT2.DOB from PATIENT1 join patient2 on patient2.id = patient1.id left join phys p on p.id = patient2.IDPHYSPROV left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE left join INSUR PI on PINS.IDINSUR=PI.ID left join INSUR SI on SINS.IDINSUR=SI.ID order by PATIENT1.LASTNAME")
    ' The new column starts as DBNull in every row, so the loop sets each row to False before
    ' CBool reads it in BtNextClick.
    dvPatient.Table.Columns.Add("_SELECT", GetType(Boolean))
    For Each r As DataRow In dvPatient.Table.Rows
      r("_SELECT") = False
    Next
    Return True
  End Function

  Protected Sub GridInit()
    ' The table style applies only while its MappingName equals the bound table's name.
    Grid1.TableStyles(0).MappingName = dvPatient.Table.TableName
    Grid1.AddBoolColumn("_SELECT", "", 20, False)
    Grid1.AddTextColumn("PAN", "PAN", 65)
    Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
    Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
    Grid1.AddTextColumn("DOB", "Birthday", 65)
    Grid1.AddTextColumn("PCODE", "Provider", 110)
    Grid1.AddTextColumn("_INSURANCE", "Primary", 80)
    Grid1.AddTextColumn("_SECONDARY", "Secondary", 80)
    ' A width of 0 hides ID but keeps it bound, so BtNextClick can still read it.
    Grid1.AddTextColumn("ID", "Id", 0)

    Grid1.IsUseShiftSelectMode = True
    Grid1.IsUseSelectMode = True
    Grid1.ReadOnly = True
    dvPatient.Sort = "[LASTNAME]"

    Grid1.DataSource = dvPatient
    Grid1.SelectRow(0)

    IsGridFilled = True

  End Sub

#Region "resize / position"
  '===============================================================
  ' изменение размера формы
  '===============================================================
  Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    RePos()
  End Sub

  Public Overrides Sub RePos()

    Me.SuspendLayout()

    ' Buttons sit 3 px above the bottom edge; with a client height of 400 and a 23 px button, H1 =
    ' 374.
    Dim H1 As Integer = ClientSize.Height - BtClose.Height - 3

    PcUgol.Top = ClientSize.Height - PcUgol.Height
    PcUgol.Left = ClientSize.Width - PcUgol.Width

    BtClose.Left = ClientSize.Width - BtClose.Width - 5
    BtClose.Top = H1

    ' BtNext sits 5 px to the left of BtClose on the same row.
    BtNext.Left = BtClose.Left - BtNext.Width - 5
    BtNext.Top = H1

    BxGrid.Left = 5
    BxGrid.Top = 5
    BxGrid.Width = ClientSize.Width - 10
    ' With the same numbers the box is 400 - 23 - 11 = 366 high, so from top 5 it ends at 371, 3
    ' px above the buttons.
    BxGrid.Height = ClientSize.Height - BtClose.Height - 11

    Grid1.Left = 10
    Grid1.Top = 10
    Grid1.Width = BxGrid.Width - 10
    Grid1.Height = BxGrid.Height - 10

    Me.ResumeLayout(False)
  End Sub


#End Region

  '===============================================================
  '  Освбождение ресурсов
  '===============================================================
  Private Sub FormDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    ' Unbinding the view on dispose lets the grid stop listening to it.
    Grid1.DataSource = Nothing
  End Sub

End Class
