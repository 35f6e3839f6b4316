''' <summary>
''' Builds the recall report dialog. It finds patients either by the month of their latest claim
''' date or by a recall date range, shows them in a checkable grid, and passes the checked ones with
''' print options to RptRecall. Settings start from Main.RP.LoadRptRecallParams and go back through
''' SaveData, so Params is the state shared by loading, searching, saving and the report. LoadData
''' fills the controls and runs a first FindPatients before GridInit binds dvPat. BtFind_Click later
''' replaces dvPat with a fresh search. SetControls keeps inputs enabled to match the chosen mode
''' and output, and RePos lays out the controls on every resize.
''' </summary>
Public Class FrRecall

#Region " Windows Form Designer generated code "


  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Runs after InitializeComponent so that every designer control exists before FormNew loads
    ' data into it.
    FormNew()

  End Sub

#End Region

#Region " Fields "

  ''' <summary>
  ''' Report settings shared by the whole form: LoadData reads them, FindPatients stores the search
  ''' criteria, SaveData stores the checked patients and print options, and the report is built from
  ''' them.
  ''' </summary>
  Dim Params As RptRecall.RptParams
  ''' <summary>
  ''' Guards RePos so that Grid1.ResizeColumns only runs once columns and data are bound; it is
  ''' cleared while a search rebuilds the grid.
  ''' </summary>
  Dim IsGridFilled As Boolean
  ''' <summary>
  ''' Search result owned by this form; FindPatients clears and disposes the old view before
  ''' building a new one.
  ''' </summary>
  Dim dvPat As DataView

#End Region

#Region " Form Constructor "

  Private Sub FormNew()
    Me.Cursor = Cursors.WaitCursor
    SuspendLayout()

    Text = "Recall Report"
    SetSize(630, 580, 610, 423)
    Left += Main.GetRandPos()
    Top += Main.GetRandPos()

    ' GridInit needs the dvPat that LoadData builds through FindPatients, so the grid is only set
    ' up after loading.
    If LoadData() Then
      GridInit()
    End If

    ' Runs after LoadData has set the radio buttons, so the enabled inputs match the loaded
    ' settings.
    SetControls()

    RePos()
    Main.WaitDelete()
    ResumeLayout(False)
  End Sub


  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' Column 1 is PAN, the first visible text column after the check box, so focus starts on a
    ' readable cell rather than the check box.
    If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
    Main.WaitDelete()
    Cursor = Cursors.Default
    Grid1.Focus()
  End Sub

#End Region

#Region " ------------- SetControls -------------- "

  Private Sub SetControls()
    ' A telephone list needs no logo or letter text, so those inputs are only editable for a
    ' printed letter.
    If RbTelephoneList.Checked Then
      TxLogo.Enabled = False
      BtSelectLogo.Enabled = False
      TxDearText.Enabled = False
    End If
    If RbPrintLetter.Checked Then
      TxLogo.Enabled = True
      BtSelectLogo.Enabled = True
      TxDearText.Enabled = True
    End If

    ' Last-visit mode searches by the month and year fields; recall mode searches by the From/To
    ' date range, so only one set is editable at a time.
    If RbLastVisit.Checked Then
      CmMonthFrom.Enabled = True
      TxYearFrom.Enabled = True
      TxFrom.Enabled = False
      TxTo.Enabled = False
    Else
      CmMonthFrom.Enabled = False
      TxYearFrom.Enabled = False
      TxFrom.Enabled = True
      TxTo.Enabled = True
    End If

  End Sub


#End Region

#Region " ------------ Button Cancel Click ------------ "
  Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
    DialogResult = DialogResult.Cancel
    Close()
  End Sub
#End Region

#Region " ------------- Button Ok Click ---------------- "
  Private Sub BtOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click


    ' Nothing is saved or printed unless at least one row is checked in dvPat.
    If Main.DM.IsSomeSelected(dvPat) Then
      If RbPrintLetter.Checked Then
        If TxLogo.Text.Trim <> "" Then
          If Main.IsFileExist(TxLogo.Text.Trim) = False Then
            ' A missing logo file only warns. OK prints anyway and Cancel returns to the grid
            ' without saving.
            If MessageBox.Show("Logo file not found!", Main.C_ZENTEVEL, System.Windows.Forms.MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
              Grid1.Focus()
              Exit Sub
            End If
          End If
        End If
      End If

      Me.Cursor = Cursors.WaitCursor
      ' SaveData must come first because it copies the checked patients and print options into
      ' Params, which RptRecall is built from.
      SaveData()

      Dim Report As New RptRecall(Params)
      Report.RunReport()

      Me.Cursor = Cursors.Default
    Else
      MessageBox.Show("Please select Patient to print.", Main.C_ZENTEVEL, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If
    End Sub
#End Region

#Region " ------------- Button Find Click ----------------- "
  Private Sub BtFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtFind.Click
    ' Cleared while the view is replaced so that a resize during the search skips ResizeColumns.
    IsGridFilled = False

    If RbLastVisit.Checked = False Then
      ' In recall mode the 1/1/1900 value that LoadData puts in both pickers counts as unset, and
      ' the search waits until both ends are chosen.
      If TxFrom.Value = #1/1/1900# Then
        TxFrom.Focus()
        Exit Sub
      End If
      If TxTo.Value = #1/1/1900# Then
        TxTo.Focus()
        Exit Sub
      End If
    End If

    Cursor = Cursors.WaitCursor

    FindPatients()

    ' The new view may carry a different table, so the table style is remapped to it before
    ' binding, or the grid columns would not apply.
    Grid1.TableStyles(0).MappingName = dvPat.Table.TableName
    Grid1.DataSource = dvPat

    Grid1.SelectRow(0)
    Grid1.Refresh()

    IsGridFilled = True

    Cursor = Cursors.Default
  End Sub
#End Region

#Region " ------------- Button Check All Click ----------------- "
  Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
    Grid1.CheckAll()
  End Sub
#End Region

#Region " ------------- Button View Patient Click ----------------- "
  Private Sub BtViewPatient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtViewPatient.Click
    Dim F As bsFormRf
    Dim ID As Integer

    ViewPatient()

    ' The same IsLoaded, row and ID guards as ViewPatient, but the ID here is read from grid
    ' column 0.
    If Not IsLoaded Then Exit Sub
    If Grid1.CurrentRowIndex <= -1 Then Exit Sub

    ID = Grid1(Grid1.CurrentRowIndex, 0)
    If ID <= 0 Then Exit Sub

    F = New FrPatientEdit(Main.C_EDIT, ID)
    Main.RF.Run(F)
  End Sub

#End Region

#Region " ------------- Radio Buttons Click ----------------- "
  Private Sub RbPrintLetter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbPrintLetter.Click
    If IsLoaded Then
      ' The paired radio buttons are set by hand so that only one is checked. While loading, only
      ' SetControls runs.
      RbPrintLetter.Checked = True
      RbTelephoneList.Checked = False
    End If
    SetControls()
  End Sub

  Private Sub RbTelephoneList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbTelephoneList.Click
    If Not IsLoaded Then Exit Sub
    If IsLoaded Then
      RbPrintLetter.Checked = False
      RbTelephoneList.Checked = True
    End If
    SetControls()
  End Sub

#End Region

#Region " ------------- Browse LOGO ----------------- "
  Private Sub BtSelectLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSelectLogo.Click
    Dim OpenFileDialog1 As New OpenFileDialog()

    OpenFileDialog1.AddExtension = True
    ' Any path is accepted here; whether the logo file exists is checked only when OK is pressed.
    OpenFileDialog1.CheckFileExists = False
    OpenFileDialog1.CheckPathExists = False
    OpenFileDialog1.Filter = "Image JPEG (*.JPG)|*.JPG|Image PNG (*.PNG)|*.PNG|Image BMP (*.BMP)|*.BMP|" + _
                             "All files (*.*)|*.*"

    Try
      ' Path.GetFileName and GetDirectoryName throw on paths with invalid characters, so a bad
      ' TxLogo value falls back to an empty name or folder.
      OpenFileDialog1.FileName = System.IO.Path.GetFileName(TxLogo.Text.Trim)
    Catch
      OpenFileDialog1.FileName = ""
    End Try

    Try
      OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(TxLogo.Text.Trim)
    Catch
      OpenFileDialog1.InitialDirectory = ""
    End Try

    OpenFileDialog1.Title = "Select file"

    If OpenFileDialog1.ShowDialog = DialogResult.OK Then
      TxLogo.Text = OpenFileDialog1.FileName
    End If

  End Sub
#End Region

#Region " --------------- Grid Double Click ------------- "
  Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
    ' A double click with no current row does nothing; otherwise ViewPatient opens the patient
    ' under the cursor.
    If Grid1.CurrentRowIndex = -1 Then Exit Sub

    Me.Cursor = Cursors.WaitCursor
    ViewPatient()
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
    ' Enter on the grid opens the current patient, like a double click.
    If e.KeyChar = Chr(Keys.Return) Then
      ViewPatient()
    End If
  End Sub
#End Region

#Region " --------------- Radios ------------- "
  Private Sub RbRecall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbRecall.Click
    RbRecall.Checked = True
    RbLastVisit.Checked = False
    SetControls()
  End Sub

  Private Sub RbLastVisit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbLastVisit.Click
    RbLastVisit.Checked = True
    RbRecall.Checked = False
    SetControls()
  End Sub
#End Region

#Region " ----------------- LoadData ------------------"

  Private Function LoadData() As Boolean

    IsLoaded = False

    Params = Main.RP.LoadRptRecallParams()

    Main.FillCmMonths(CmMonthFrom)
    ' FromMonth is 1-based and the combo index 0-based, so month 1 selects index 0; FindPatients
    ' and SaveData add 1 back.
    CmMonthFrom.SelectedIndex = Params.FromMonth - 1

    TxYearFrom.Value = CDec(Params.FromYear)

    If Params.IsPhoneList Then
      RbTelephoneList.Checked = True
      RbPrintLetter.Checked = False
    Else
      RbTelephoneList.Checked = False
      RbPrintLetter.Checked = True
    End If

    TxLogo.Text = Params.Logo
    TxDearText.Text = Params.ParText.TextLines

    ' The dialog always opens in last-visit mode with both range dates at 1/1/1900, whatever mode
    ' was saved before.
    RbLastVisit.Checked = True
    RbRecall.Checked = False
    TxFrom.Value = #1/1/1900#
    TxTo.Value = #1/1/1900#

    ' Runs before GridInit, so the grid has no column styles yet and the header update in
    ' FindPatients is skipped here.
    FindPatients()

    IsLoaded = True

    LoadData = True

  End Function

  Private Sub FindPatients()

    Dim DateTemp As Date
    Dim DRow, DRowDelete As DataRow
    Dim DRowV, DRowVDelete As DataRowView
    Dim LastDOSInMonth As Integer

    Params.FromMonth = CmMonthFrom.SelectedIndex + 1
    Params.FromYear = Decimal.ToInt32(TxYearFrom.Value)

    ' Turns year and month into one month number: for FromMonth 3 and FromYear Y it is 12Y+3. A
    ' MAXDOS in that same month and year gives the same number, and any other month gives a
    ' different one.
    LastDOSInMonth = Params.FromYear * 12 + Params.FromMonth

    Params.IsLastVisit = RbLastVisit.Checked
    Params.IsRecall = RbRecall.Checked
    ' The dates are copied before the view is rebuilt because the recall query reads them from
    ' Params, not from the pickers.
    Params.RecallFrom = TxFrom.Value
    Params.RecallTo = TxTo.Value

    ' Unbinds the grid before the old view is cleared and disposed so the grid never shows a dead
    ' source.
    Grid1.DataSource = Nothing

    If dvPat Is Nothing Then
    Else
      dvPat.Table.Clear()
      dvPat.Dispose()
      dvPat = Nothing
    End If

    If Params.IsLastVisit Then
      ' Patients with claims, limited by the Main.SC.GetUserFilterIn provider filter. A phone that
      ' is only the empty input mask becomes 24 spaces, MAXDOS is the latest claim DOS per
      ' patient, and the month test is done on the client below.
      dvPat = Main.DM.GetData("" + _
                              "SELECT CLAIMS.IDPATIENT, " + _
                               "PATIENT1.LASTNAME, " + _
                               "PATIENT1.FIRSTNAME, " + _
                               "PATIENT1.PAN, " + _
                               "PATIENT2.DOB, " + _
                               "P.CODE as PCODE ," + _
                               "if(trim(PATIENT2.HOMEPHONE)='(   )    -'," + _
                                        "space(24)," + _
                                        "PATIENT2.HOMEPHONE) as HOMEPHONE, " + _
                               "if(trim(PATIENT2.WORKPHONE)='(   )    -     ext', " + _
                                         "space(24),PATIENT2.WORKPHONE) as WORKPHONE, " + _
                               "max(DOS) as MAXDOS, " + _
                               "RECALL as RECALLDATE " + _
                               "FROM CLAIMS " + _
                               "JOIN PATIENT1 ON CLAIMS.IDPATIENT=PATIENT1.ID " + _
                               "JOIN PATIENT2 ON CLAIMS.IDPATIENT=PATIENT2.ID " + _
                               "left join PHYS P on P.ID = PATIENT2.IDPHYSPROV " + _
                               "left join PATDEF on PATDEF.ID = CLAIMS.IDPATIENT " + _
                               "where PATIENT2.IDPHYSPROV" + Main.SC.GetUserFilterIn + _
                               " GROUP BY 1,2,3,4,5,6,7,8")

      ' Walks backwards because a deleted row drops out of the view and shifts the later indexes;
      ' counting down keeps the rows still to be checked at the same index.
      For IRow As Integer = dvPat.Count - 1 To 0 Step -1
        DRowV = dvPat.Item(IRow)
        DateTemp = DRowV.Item("MAXDOS")
        If DateTemp.Year * 12 + DateTemp.Month <> LastDOSInMonth Then
          DRowV.Delete()
        End If
      Next
    Else
      ' Patients whose PATDEF.RECALL lies in the chosen range. RECALL is also returned as MAXDOS
      ' so that the same grid column shows the recall date in this mode.
      dvPat = Main.DM.GetData("" + _
                              "SELECT PATIENT1.ID as IDPATIENT, " + _
                              "PATIENT1.LASTNAME, " + _
                              "PATIENT1.FIRSTNAME, " + _
                              "PATIENT1.PAN, " + _
                              "PATIENT2.DOB, " + _
                              "P.CODE as PCODE," + _
                               "if(trim(PATIENT2.HOMEPHONE)='(   )    -'," + _
                                        "space(24)," + _
                                        "PATIENT2.HOMEPHONE) as HOMEPHONE, " + _
                               "if(trim(PATIENT2.WORKPHONE)='(   )    -     ext', " + _
                                         "space(24),PATIENT2.WORKPHONE) as WORKPHONE, " + _
                              "PATDEF.RECALL as MAXDOS, " + _
                              "PATDEF.RECALL as RECALLDATE " + _
                              "FROM PATIENT1 " + _
                              "JOIN PATIENT2 ON PATIENT1.ID=PATIENT2.ID " + _
                              "left join PHYS P on P.ID = PATIENT2.IDPHYSPROV " + _
                              "LEFT OUTER JOIN CLAIMS ON CLAIMS.IDPATIENT=PATIENT1.ID " + _
                              "JOIN PATDEF ON PATIENT1.ID=PATDEF.ID " + _
                              "where PATIENT2.IDPHYSPROV" + Main.SC.GetUserFilterIn + _
                              " and PATDEF.RECALL between " + _
                              Main.DtoC(Params.RecallFrom) + _
                              " and " + Main.DtoC(Params.RecallTo) + _
                              " GROUP BY 1,2,3,4,5,6,7,8")
    End If

    ' Adds the check-box column that the grid binds to and that SaveData and
    ' Main.DM.IsSomeSelected read. Each new query table gets it again.
    dvPat.Table.Columns.Add("_SELECT", GetType(System.Boolean))

    For Each DRow In dvPat.Table.Rows
      DRow("_SELECT") = False
      ' A null MAXDOS becomes the midnight-only date literal so later reads of the column as a
      ' Date do not meet DBNull.
      If TypeOf (DRow("MAXDOS")) Is DBNull Then DRow("MAXDOS") = #12:00:00 AM#
    Next

    ' Only after GridInit has added columns can the MAXDOS header be changed to match the search
    ' mode.
    If Grid1.TableStyles(0).GridColumnStyles.Count > 0 Then
      If Params.IsLastVisit Then
        Grid1.TableStyles(0).GridColumnStyles("MAXDOS").HeaderText = "Last Visit"
      Else
        Grid1.TableStyles(0).GridColumnStyles("MAXDOS").HeaderText = "Recall Date"
      End If
    End If

    ' Counts the view after the month filter, so deleted rows are not included.
    TxPatients.Value = dvPat.Count

    DRow = Nothing

  End Sub

#End Region

#Region " ------------------- GridInit ------------------- "

  Private Sub GridInit()

    IsGridFilled = False

    Grid1.TableStyles(0).MappingName = dvPat.Table.TableName
    ' Column order matters: ViewPatient reads the patient ID from index 9, which is IDPATIENT
    ' after these nine columns. Width 0 hides it.
    Grid1.AddBoolColumn("_SELECT", "", 20, False)
    Grid1.AddTextColumn("PAN", "PAN", 55)
    Grid1.AddTextColumn("LASTNAME", "Last Name", 50, 1000)
    Grid1.AddTextColumn("FIRSTNAME", "First Name", 50, 1000)
    Grid1.AddTextColumn("DOB", "Birthday", 65)
    Grid1.AddTextColumn("PCODE", "Provider", 85)
    Grid1.AddTextColumn("HOMEPHONE", "Home Phone", 85)
    Grid1.AddTextColumn("WORKPHONE", "Work Phone", 85)
    Grid1.AddTextColumn("MAXDOS", "Last Visit", 75)
    Grid1.AddTextColumn("IDPATIENT", "", 0)
    Grid1.IsUseShiftSelectMode = True
    Grid1.IsUseSelectMode = True
    Grid1.ReadOnly = True

    ' Sorting by last name sets the row order that SaveData walks when it collects checked
    ' patients.
    dvPat.Sort = "[LASTNAME]"
    dvPat.AllowNew = False
    dvPat.AllowDelete = False
    Grid1.DataSource = dvPat

    Grid1.SelectRow(0)
    IsGridFilled = True

  End Sub

#End Region

#Region " ------------------------- SaveData ----------------------- "

  Private Sub SaveData()

    Dim I As Integer
    Dim LinesCount As Integer
    Dim Str1 As String

    Params.Patients.Clear()
    For I = 0 To dvPat.Count - 1
      ' Rows are read in the view's current order, so patients are added to Params in the order
      ' shown.
      If dvPat.Item(I)("_SELECT") Then
        Params.Patients.AddPatient(dvPat(I)("IDPATIENT"))
        Params.Patients.ItemLast.LastVisit = dvPat.Item(I)("MAXDOS")
        If TypeOf (dvPat.Item(I)("RECALLDATE")) Is System.DBNull Then
          ' Patients without a recall date get the same 1/1/1900 value the form uses elsewhere for
          ' an unset date.
          Params.Patients.ItemLast.ReCallDate = #1/1/1900#
        Else
          Params.Patients.ItemLast.ReCallDate = dvPat.Item(I)("RECALLDATE")
        End If
      End If
    Next

    Params.FromMonth = CmMonthFrom.SelectedIndex + 1
    Params.FromYear = Decimal.ToInt32(TxYearFrom.Value)

    Params.IsPhoneList = RbTelephoneList.Checked
    Params.IsLetter = RbPrintLetter.Checked

    Params.Logo = TxLogo.Text.Trim

    ' Trailing whitespace is trimmed, then the text is cleaned by Main.RemoverChr13 and
    ' Main.TrimLastEnters before it is split into lines.
    TxDearText.Text = Main.RemoverChr13(TxDearText.Text.TrimEnd)
    TxDearText.Text = Main.TrimLastEnters(TxDearText.Text)

    LinesCount = Main.GetLinesCount(TxDearText.Text)
    ' Both stored forms are rebuilt from nothing on each save, each line added through AddString
    ' and AddStringWord.
    Params.ParText.TextLines = ""
    Params.ParText.TextLinesWord = ""

    For I = 0 To LinesCount - 1
      Str1 = Main.GetLine(TxDearText.Text, I)
      AddString(Str1)
      AddStringWord(Str1)
    Next

    Main.RP.SaveRptRecallParams(Params)

    ' The box now shows the stored, split text, so the user sees the line breaks that will be
    ' printed.
    TxDearText.Text = Params.ParText.TextLines

  End Sub

#End Region

#Region " ------------------------ AddString ------------------------ "
  Private Sub AddString(ByVal Str1 As String)

    Dim N As Integer
    Dim StrTemp As String

    ' An empty line still adds one line feed, which keeps blank lines between paragraphs.
    If Str1.Length = 0 Then
      Params.ParText.TextLines = Params.ParText.TextLines & vbLf
      Exit Sub
    Else
      N = Str1.Length
      StrTemp = Str1
    End If

    While Str1.Length > 0
      ' The result is treated as a leading piece of Str1. The loop appends it with a line feed and
      ' removes that many characters, so a long line becomes several lines for FnArial10 at width
      ' 740.
      StrTemp = Main.GetStringForPrint(Str1, Main.FN.FnArial10, 740, True)
      If Params.ParText.TextLines.Length = 0 Then
        Params.ParText.TextLines = StrTemp & vbLf
      Else
        Params.ParText.TextLines = Params.ParText.TextLines & StrTemp & vbLf
      End If

      ' The loop ends once the returned piece covers all of what is left.
      If StrTemp.Length = Str1.Length Then
        Str1 = ""
      Else
        Str1 = Str1.Substring(StrTemp.Length, Str1.Length - StrTemp.Length)
      End If
    End While

  End Sub
#End Region

#Region " ---------------------- AddStringWord --------------------- "
  Private Sub AddStringWord(ByVal Str1 As String)

    Dim N As Integer
    Dim StrTemp As String

    If Str1.Length = 0 Then
      Params.ParText.TextLinesWord = Params.ParText.TextLinesWord & vbLf
      Exit Sub
    Else
      N = Str1.Length
      StrTemp = Str1
    End If

    While Str1.Length > 0
      ' Same splitting as AddString, but with FnTimesNewRoman12 at width 640, stored separately in
      ' TextLinesWord.
      StrTemp = Main.GetStringForPrint(Str1, Main.FN.FnTimesNewRoman12, 640, True)

      If Params.ParText.TextLinesWord.Length = 0 Then
        Params.ParText.TextLinesWord = StrTemp & vbLf
      Else
        Params.ParText.TextLinesWord = Params.ParText.TextLinesWord & StrTemp & vbLf
      End If

      If StrTemp.Length = Str1.Length Then
        Str1 = ""
      Else
        Str1 = Str1.Substring(StrTemp.Length)
      End If
    End While

  End Sub

#End Region

#Region " ------------ Resize ----------------"
  Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    RePos()
  End Sub

  Public Overrides Sub RePos()
    Dim W, H As Integer

    SuspendLayout()

    ' The buttons sit 3 pixels above the bottom edge, and OK sits left of Cancel with a 5 pixel
    ' gap.
    H = ClientSize.Height - BtCancel.Height - 3
    BtOk.Left = ClientSize.Width - BtCancel.Width - BtOk.Width - 10
    BtOk.Top = H

    BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
    BtCancel.Top = H

    BtFind.Left = ClientSize.Width - BtFind.Width - 10

    Bx1.Width = ClientSize.Width - 10
    ' Bx1 takes all the height not used by Bx2 and a fixed 60 pixels of margins, so the grid grows
    ' and shrinks with the window.
    Bx1.Height = ClientSize.Height - 25 - Bx2.Height - 35

    Grid1.Left = 10
    Grid1.Width = ClientSize.Width - 20
    ' Leaves 100 pixels in Bx1 for the search inputs above the grid and the button row below it.
    Grid1.Height = Bx1.Height - 75 - 25

    BtCheckAll.Top = Bx1.Top + Bx1.Height - 30
    BtViewPatient.Top = Bx1.Top + Bx1.Height - 30

    TxPatients.Top = Bx1.Top + Bx1.Height - 29
    TxPatients.Left = Me.Width - TxPatients.Width - 21

    ' The print options block starts 5 pixels below Bx1, and every option control is placed at a
    ' fixed offset from this line.
    H = Bx1.Top + Bx1.Height + 5
    LbPrintOptions.Top = H
    Bx2.Top = H + 5
    Bx2.Width = Me.Width - 17

    RbTelephoneList.Top = H + 15
    RbPrintLetter.Top = H + 35

    TxLogo.Top = H + 55
    TxLogo.Width = Me.Width - 150
    BtSelectLogo.Top = H + 55 - 2
    BtSelectLogo.Left = Me.Width - 45
    LbLogo.Top = H + 60 - 1
    LbBrowse.Top = H + 60 - 1

    LbDear.Top = H + 80
    TxDearText.Top = H + 100
    TxDearText.Width = Me.Width - 30

    ' Skips column resizing while no data is bound, including resize events raised during
    ' construction.
    If IsGridFilled Then Grid1.ResizeColumns()

    ResumeLayout(False)

  End Sub
#End Region

#Region " ----------------- ViewPatients ----------------- "

  Private Sub ViewPatient()
    Dim F As bsFormRf
    Dim ID As Integer

    If Not IsLoaded Then Exit Sub
    If Grid1.CurrentRowIndex <= -1 Then Exit Sub

    ' Index 9 is the hidden IDPATIENT column added last in GridInit; a row without a positive ID
    ' opens nothing.
    ID = Grid1(Grid1.CurrentRowIndex, 9)
    If ID <= 0 Then Exit Sub

    F = New FrPatientEdit(Main.C_EDIT, ID)
    Main.RF.Run(F)

  End Sub

#End Region

End Class
