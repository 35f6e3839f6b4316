''' <summary>
''' Lets the user tick patients to print and hands their ids back in IdPatients, in the same way as
''' the patient selection form but with the list limited by a user filter. Construction loads the
''' filtered patients, replaces missing insurance codes with empty strings, adds an unticked
''' "_SELECT" column and binds the view, sorted by last name and closed to adding and deleting, to
''' the grid. The PAN column's width and alignment depend on SI.IsPan2. Print fills IdPatients with
''' the ticked IDs and closes with OK, while Close returns Cancel; RePos lays out controls on each
''' resize and refits the grid columns once GridInit has run.
''' </summary>
Public Class FrRptPatDetailSelectPat

  Public IdPatients As ArrayList
  Private IsGridFilled As Boolean

  Public Sub New()
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call
    FormNew()  ' Инициализация
  End Sub

  '===============================================================
  ' Событие вызываемое после того как форма проинициализирована
  '===============================================================
  Private Sub FormNew()

    Me.Cursor = Cursors.WaitCursor ' Курсор в режим ожидания
    Me.SuspendLayout()        ' Приостанавливаем перерисовку
    Text = "Select Patient"
    SetSize(550 + 100, 400 + 95, 100 + 540, 138)

    Me.Left += GetRandPos()
    Me.Top += GetRandPos()

    PcUgol.Image = IC.Ugol

    If LoadData() Then GridInit()
    RePos()
    WaitDelete()
    Me.ResumeLayout(False)
  End Sub

  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' Column 1 is PAN, the first text column after the checkbox in column 0, so focus lands on
    ' text rather than on the tick box.
    If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
    Me.Cursor = Cursors.Default ' Возвращаем курсор
    Grid1.Focus()
  End Sub


  Private Sub BtCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub BtPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
    ' Nothing is printed and the dialog stays open until at least one row is ticked.
    If Not DM.IsSomeSelected(dvPatient) Then MessageBox.Show("Please select patients to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information) : Return
    ' Делаем список выбранных
    IdPatients.Clear()
    For i As Integer = 0 To dvPatient.Count - 1
      ' Reading through the view keeps the ids in the displayed LASTNAME order; IdPatients must
      ' already hold a list, since it is only cleared here.
      If CBool(dvPatient(i)("_SELECT")) Then IdPatients.Add(CInt(dvPatient(i)("ID")))
    Next

    DialogResult = System.Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private dvPatient As DataView
  Private Function LoadData() As Boolean

    ' SC.GetUserFilterIn is appended directly after PATIENT2.IDPHYSPROV with no space or operator,
    ' so it must return the rest of that condition, operator included.
    dvPatient = DM.GetData("select PATIENT1.ID,PAN,PAN as PANNUM,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT2.DOB,PI.CODE AS _INSURANCE,SI.CODE AS _SECONDARY, P.CODE as PCODE from PATIENT1 join PATIENT2 on PATIENT1.ID=PATIENT2.ID left join PHYS P on P.ID = PATIENT2.IDPHYSPROV left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE left join INSUR PI on PINS.IDINSUR = PI.ID left join INSUR SI on SINS.IDINSUR = SI.ID where PATIENT2.IDPHYSPROV" + SC.GetUserFilterIn + " order by PATIENT1.LASTNAME")

    dvPatient.Table.Columns.Add("_SELECT", GetType(Boolean))
    Dim row As DataRow
    For Each row In dvPatient.Table.Rows
      row("_SELECT") = False
      ' Missing insurance codes are blanked here in the loop instead of in SQL; PCODE is left as
      ' returned and may be DBNull.
      If TypeOf row("_INSURANCE") Is System.DBNull Then row("_INSURANCE") = ""
      If TypeOf row("_SECONDARY") Is System.DBNull Then row("_SECONDARY") = ""
    Next
    row = Nothing

    Return True

  End Function


  Protected Sub GridInit()
    Grid1.TableStyles(0).MappingName = dvPatient.Table.TableName
    Grid1.AddBoolColumn("_SELECT", "", 20, False)
    ' When the flag is set PAN is 65 px and left aligned, otherwise 60 px and right aligned.
    If SI.IsPan2 Then
      Grid1.AddTextColumn("PAN", "PAN", 65)
    Else
      Grid1.AddTextColumn("PAN", "PAN", 60, 60, HorizontalAlignment.Right)
    End If
    Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
    Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
    Grid1.AddTextColumn("DOB", "Birthday", 65)
    Grid1.AddTextColumn("PCODE", "Provider", 110)
    Grid1.AddTextColumn("_INSURANCE", "Primary", 80)
    Grid1.AddTextColumn("_SECONDARY", "Secondary", 80)
    Grid1.AddTextColumn("ID", "Id", 0)


    Grid1.IsUseShiftSelectMode = True
    Grid1.IsUseSelectMode = True
    Grid1.ReadOnly = True
    dvPatient.Sort = "[LASTNAME]"
    ' With AllowNew off the grid shows no blank append row, so only loaded patients can be ticked.
    dvPatient.AllowNew = False
    dvPatient.AllowDelete = False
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

    Dim H1 As Integer = ClientSize.Height - BtClose.Height - 3

    PcUgol.Top = ClientSize.Height - PcUgol.Height
    PcUgol.Left = ClientSize.Width - PcUgol.Width

    ' BtOk sits 5 px left of BtClose: with a client width of 640 and both buttons 75 px wide,
    ' BtClose.Left = 560 and BtOk.Left = 640 - 75 - 75 - 10 = 480, ending at 555.
    BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10
    BtOk.Top = H1

    BtClose.Left = ClientSize.Width - BtClose.Width - 5
    BtClose.Top = H1

    BxGrid.Left = 5
    BxGrid.Top = 5
    BxGrid.Width = ClientSize.Width - 10
    BxGrid.Height = ClientSize.Height - BtClose.Height - 11

    Grid1.Left = 10
    Grid1.Top = 10
    Grid1.Width = BxGrid.Width - 10
    Grid1.Height = BxGrid.Height - 10
    ' Resize can fire before GridInit has added any columns; the flag delays ResizeColumns until
    ' the grid is filled.
    If IsGridFilled Then Grid1.ResizeColumns()

    Me.ResumeLayout(False)
  End Sub


#End Region

  '===============================================================
  '  Форм очищена освобождаем ресурсы
  '===============================================================
  Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    ' Unbinding and dropping the view when the handle is destroyed releases the grid's hold on the
    ' patient data.
    Grid1.DataSource = Nothing
    dvPatient = Nothing
  End Sub


End Class
