''' <summary>
''' Lists prior authorizations for patients who have a physician provider, lets the user tick rows
''' and sends the ticked rows' ID values to a prior authorization report. The constructor's FormNew
''' loads the data, builds the grid columns only when loading succeeds, then lays out the controls.
''' LoadData adds display columns to the loaded table and UpdateFields fills them with one lookup
''' query per row. The dvPriorAut view is shared by the grid, the OK handler and the
''' handle-destroyed cleanup, while IsGridFilled keeps RePos from resizing columns before the grid
''' is bound.
''' </summary>
Public Class FrPriorAutRep

    ''' <summary>
    ''' Stays False until GridInit binds the view, so RePos skips ResizeColumns on calls made before
    ''' the columns exist.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private dvPriorAut As DataView

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        Me.Text = "Prior Authorizations Report"
        SetSize(760, 410, 650, 138)
        Me.Left += Main.GetRandPos()
        Me.Top += Main.GetRandPos()
        PcUgol.Image = Main.IC.Ugol
        ' When loading fails the grid is never configured, but layout still runs so the form opens
        ' empty.
        If LoadData() Then
            GridInit()
        End If
        RePos()
        Main.WaitDelete()
        Me.ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The wait cursor set in FormNew is kept until the form is actually shown.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Function LoadData() As Boolean

        ' The join with PATIENT2 keeps only authorizations whose patient has a positive
        ' idphysprov.
        dvPriorAut = Main.DM.GetData("SELECT PRIORAUT.* FROM PRIORAUT,PATIENT2 WHERE PRIORAUT.idpatient=PATIENT2.id AND PATIENT2.idphysprov > 0")
        If dvPriorAut Is Nothing Then Return False

        ' These columns exist only in the in-memory table and hold nothing until UpdateFields
        ' writes them.
        dvPriorAut.Table.Columns.Add("_SELECT", GetType(Boolean))
        dvPriorAut.Table.Columns.Add("_PAN")
        dvPriorAut.Table.Columns.Add("_FIRSTNAME")
        dvPriorAut.Table.Columns.Add("_LASTNAME")
        dvPriorAut.Table.Columns.Add("PCODE")
        dvPriorAut.Table.Columns.Add("_PRIINSUR")
        dvPriorAut.Table.Columns.Add("_SECINSUR")
        dvPriorAut.Table.Columns.Add("_STATUS")
        ' UpdateFields takes the view ByRef and sets it to Nothing if any lookup fails, which is
        ' why it is checked again here.
        UpdateFields(dvPriorAut)
        If dvPriorAut Is Nothing Then Return False

        dvPriorAut.Sort = "[IDPATIENT]"
        ' Rows with IDPATIENT 0 stay in the table but are hidden from the grid and from the OK
        ' loop, which both go through the view.
        dvPriorAut.RowFilter = "[IDPATIENT]<> 0"
        Return True
    End Function


    Private Sub UpdateFields(ByRef dvPriorAut As DataView)

        If Not dvPriorAut Is Nothing Then
            Dim dv As DataView
            Dim objRow As DataRow, IdPatient As Integer

            Dim query As String

            For Each objRow In dvPriorAut.Table.Rows

                IdPatient = objRow.Item("IDPATIENT")
                ' The left joins can return several rows for one patient, one per insurance
                ' detail.
                query = "SELECT Patient1.PAN , Patient1.FIRSTNAME , Patient1.LASTNAME , insurdetails.instype, insur.Code , Patient2.idphysprov, P.CODE as PCODE  FROM  Patient1 JOIN patient2 ON Patient1.id = Patient2.id left join PHYS P on P.ID = PATIENT2.IDPHYSPROV LEFT JOIN insurdetails ON patient1.id = insurdetails.idpatient  LEFT JOIN insur ON insurdetails.idinsur= insur.id WHERE patient1.id =" & IdPatient.ToString()

                dv = Main.DM.GetData(query)
                ' If a lookup fails, the view is released so the caller sees the load as failed.
                If dv Is Nothing Then
                    dvPriorAut = Nothing
                    Exit Sub
                End If

                Dim nrec As Integer

                ' Cleared first so a patient without insurance shows blanks instead of DBNull.
                objRow.Item("_PRIINSUR") = ""
                objRow.Item("_SECINSUR") = ""
                ' Name, PAN and provider are rewritten with the same values on each pass, while
                ' each insurance code lands by type. For example, rows ("Primary ", A) and
                ' ("Secondary", B) give _PRIINSUR = A and _SECINSUR = B. If two rows share a type,
                ' the later one wins. When no rows come back, these columns are left unset.
                For nrec = 0 To dv.Count() - 1
                    objRow.Item("_SELECT") = False
                    objRow.Item("_PAN") = dv.Item(nrec).Item("PAN")
                    objRow.Item("_FIRSTNAME") = dv.Item(nrec).Item("FIRSTNAME")
                    objRow.Item("_LASTNAME") = dv.Item(nrec).Item("LASTNAME")
                    objRow.Item("PCODE") = dv.Item(nrec).Item("PCODE")
                    ' A missing insurance code means the left join found nothing, so instype is
                    ' not compared. Trim lets padded type values match.
                    If Not TypeOf (dv.Item(nrec).Item("Code")) Is DBNull Then
                        If CType(dv.Item(nrec).Item("instype"), String).Trim().Equals("Primary") Then
                            objRow.Item("_PRIINSUR") = CType(dv.Item(nrec).Item("Code"), String)
                        End If

                        If CType(dv.Item(nrec).Item("instype"), String).Trim().Equals("Secondary") Then
                            objRow.Item("_SECINSUR") = CType(dv.Item(nrec).Item("Code"), String)
                        End If
                    End If
                Next

                ' ISDISABLED comes from the PRIORAUT row loaded in LoadData.
                If CType(objRow.Item("ISDISABLED"), Boolean) Then
                    objRow.Item("_STATUS") = "DISABLED"
                Else
                    objRow.Item("_STATUS") = ""
                End If
            Next
            objRow = Nothing
        End If

    End Sub

    Public Overrides Sub RePos()
        Me.SuspendLayout()
        ' Buttons sit 3 px above the bottom edge. For example, a client height of 380 with 25 px
        ' buttons gives TopPos 352.
        Dim TopPos As Integer = Me.ClientSize.Height - Me.BtClose.Height - 3
        PcUgol.Top = Me.ClientSize.Height - PcUgol.Height
        PcUgol.Left = Me.ClientSize.Width - PcUgol.Width

        BtCheckAll.Left = 5
        BtCheckAll.Top = TopPos
        ' This leaves a 5 px gap before Close. With a width of 750 and 75 px buttons, OK spans 590
        ' to 665 and Close spans 670 to 745.
        BtOk.Left = Me.ClientSize.Width - BtClose.Width - BtOk.Width - 10
        BtOk.Top = TopPos
        BtClose.Left = Me.ClientSize.Width - BtClose.Width - 5
        BtClose.Top = TopPos

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = Me.ClientSize.Width - 10
        ' The box stops above the button row, leaving 11 px beyond the button height.
        BxGrid.Height = Me.ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        ' Resizing columns before GridInit would act on a grid with no bound columns.
        If IsGridFilled Then Grid1.ResizeColumns()

        Me.ResumeLayout(False)
    End Sub

    Private Sub GridInit()

        ' The table style must carry the table's name or the DataGrid ignores the column styles
        ' added below.
        Grid1.TableStyles(0).MappingName = dvPriorAut.Table.TableName
        Grid1.AddBoolColumn("_SELECT", "", 20, False)
        ' A width of 0 keeps the ID column out of sight while it stays in the style.
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.AddTextColumn("_PAN", "PAN", 65)
        Grid1.AddTextColumn("_LASTNAME", "Last Name", 65, 1000)
        Grid1.AddTextColumn("_FIRSTNAME", "First Name", 60, 1000)
        Grid1.AddTextColumn("PCODE", "Provider", 80)
        Grid1.AddTextColumn("_PRIINSUR", "Primary", 50)
        Grid1.AddTextColumn("_SECINSUR", "Secondary", 60)
        Grid1.AddTextColumn("CODE", "Code", 120, 250)
        Grid1.AddTextColumn("_STATUS", "Status", 70)
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True
        ' Combined with ReadOnly, the grid can only tick rows, not add or remove them.
        dvPriorAut.AllowNew = False
        dvPriorAut.AllowDelete = False

        Grid1.DataSource = dvPriorAut
        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' Unbinding here releases the view once the window is gone.
        Grid1.DataSource = Nothing
        dvPriorAut = Nothing
    End Sub

    Private Sub BtCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        ' Requires a loaded view and at least one ticked row, as judged by Main.DM.IsSomeSelected.
        If dvPriorAut IsNot Nothing AndAlso Main.DM.IsSomeSelected(dvPriorAut) Then
            Dim nrec, idpat As Integer
            Dim rpt As New RptPriorAut

            Main.WaitShow()

            ' Walks the sorted, filtered view, so hidden rows are never sent to the report.
            For nrec = 0 To dvPriorAut.Count - 1
                If CType(dvPriorAut.Item(nrec).Item("_SELECT"), Boolean) Then
                    idpat = CType(dvPriorAut.Item(nrec).Item("ID"), Integer)
                    rpt.Params.PriorAut.Add(idpat)
                End If
            Next

            ' The report runs before the form closes with OK.
            rpt.RunReport()

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            ' Also shown when loading failed, since dvPriorAut is then Nothing.
            MessageBox.Show("Please select Provider to print.", _
                           Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
